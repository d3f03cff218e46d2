' Loads, converts and saves the cabinet recognition settings held in the shared Settings values.
' GetSolidCIMSettings uses the first source that exists. An XML file is deserialized by
' LinkSettings and copied into Settings, scaled to the drawing's units. An older line-based .scim
' file is parsed into Settings by READSCIMSETTINGS and then written out as Settings.xml by
' GenerateXML. With neither, defaults are written to XML and read back. READSCIMSETTINGS and
' WRITESCIMSETTINGS share one fixed line order: unlabelled values, then tag lines each followed by
' their values, then the symbol block that ReadCurrentSymbolSettings also parses. Stored lengths
' are multiplied by 25.4 on load when the MEASUREMENT system variable selects metric.
Option Explicit On

Imports System.IO
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.PlottingServices
Imports CabRec = CabinetRecognition
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Math
Module SCIMSET_StandAlone
    ' Used to add or remove the part name layer and width text when exporting
    Private _MultiBodyPartNames As Boolean = False


    ''' <summary>
    ''' Entry point that rebuilds Settings from disk. The collections are cleared first so each
    ''' source fills them from empty. The hole and bevel colour lists are filled only inside
    ''' LinkSettings, so after a .scim conversion they stay empty.
    ''' </summary>
    Public Sub GetSolidCIMSettings()
        ' Clear the collections
        If Not Settings.CurrentSymbolSettings Is Nothing Then Settings.CurrentSymbolSettings.Clear()
        If Not Settings.LayerNamesAndColorsCol Is Nothing Then Settings.LayerNamesAndColorsCol.Clear()
        If Not Settings.DrillHoleColors Is Nothing Then Settings.DrillHoleColors.Clear()
        If Not Settings.BevelColorsCol Is Nothing Then Settings.BevelColorsCol.Clear()

        ' If there is no Settings.xml file convert Settings.scim file to XML
        If File.Exists(AppSettingsFolder & "Settings.xml") Then
            LinkSettings(AppSettingsFolder & "Settings.xml")
        ElseIf File.Exists("C:\Router-CIM\Solid-CIM3D\Settings.xml") Then
            LinkSettings("C:\Router-CIM\Solid-CIM3D\Settings.xml")
        ElseIf File.Exists(AppSettingsFolder & "Settings.scim") Then
            ' Conversion path: READSCIMSETTINGS parses the old file into Settings, then
            ' GenerateXML copies Settings into a fresh object and writes Settings.xml in
            ' AppSettingsFolder, so the next start takes the first branch. LinkSettings is not
            ' called here; Settings keeps the values READSCIMSETTINGS set.
            Call READSCIMSETTINGS(AppSettingsFolder & "Settings.scim")
            Dim SCIMSettings As New CabinetRecognition.SCIMSettings
            ' LengthMultiplier gives the same factor READSCIMSETTINGS scaled by, since both read
            ' MEASUREMENT: in metric a held 19.05 is divided by 25.4 and stored as 0.75.
            Call GenerateXML(SCIMSettings, LengthMultiplier())
        ElseIf File.Exists("C:\Router-CIM\Solid-CIM3D\Settings.scim") Then
            ' Convert to XML
            READSCIMSETTINGS("C:\Router-CIM\Solid-CIM3D\Settings.scim")
            Dim SCIMSettings As New CabinetRecognition.SCIMSettings
            Call GenerateXML(SCIMSettings, LengthMultiplier())
        Else
            ' Import all Defaults
            Dim SCIMSettings As New CabinetRecognition.SCIMSettings
            ' Defaults path: the new object gets default layers and symbols first. GenerateXML
            ' keeps them because the Settings collections were just cleared to Count 0, and it
            ' replaces an object's list only when the matching Settings list has items.
            SCIMSettings.PopulateDefaultLayersAndColors(SCIMSettings)
            SCIMSettings.PopulateDefaultSymbols(SCIMSettings)
            ' No multiplier is passed, so Settings values are written undivided. LinkSettings then
            ' reads the new file back, and Settings takes its values scaled to the current units.
            GenerateXML(SCIMSettings)
            LinkSettings(AppSettingsFolder & "Settings.xml")
        End If
    End Sub
    ''' <summary>
    ''' Deserializes an XML settings file and copies its values into Settings. Lengths are
    ''' multiplied by dMultiplier on the way in, while flags, names, colour indexes, angles and
    ''' counts are copied unchanged. The layer and symbol collections are rebuilt from the file's
    ''' lists. The hole and bevel colour lists are appended to only in the branch keyed on
    ''' SecondShift.
    ''' </summary>
    Private Sub LinkSettings(SettingsPath As String)
        Dim SCIMSettings As New SCIMSettings
        Dim SerializationController As New SettingsSerializer


        ' The MEASUREMENT system variable decides the unit factor below, and its value is also
        ' kept in Settings.Measurement.
        Settings.Measurement = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")

        '' Declare structure to cycle thru.
        Dim LayerNameAndColor As LayerNameAndColorStruc
        Dim Symbol As Appearance
        Dim HoleColor As ZalvovexDrillHoleColors
        Dim BevelColor As ZalvovexBevelColors
        Dim dMultiplier As Double

        ' Imperial keeps inch values; metric multiplies them by 25.4, so a stored thickness of
        ' 0.75 becomes 19.05. Any other value leaves dMultiplier at 0, and every scaled length
        ' below becomes 0.
        If Settings.Measurement = MeasureSetting.Imperial Then
            dMultiplier = 1 'English
        ElseIf Settings.Measurement = MeasureSetting.Metric Then
            dMultiplier = 25.4 'Metric
        End If

        'Deserialize
        SCIMSettings = SerializationController.DeserializeConfiguration(SettingsPath)

        ' Link Deserialized settings to Backend
        Settings.CubeLimit = SCIMSettings.CubeLimit * dMultiplier
        ' Each length from the file is multiplied by dMultiplier here and in the lines around it.
        ' DadoRectangle, RabbetRectangle, HoleLayer and the two dimension increments are copied
        ' without scaling.
        Settings.Maxthickness = SCIMSettings.MaxThickness * dMultiplier
        Settings.Minthickness = SCIMSettings.MinThickness * dMultiplier
        Settings.DadoRectangle = SCIMSettings.DadoRectangle
        Settings.DadoMaxWidth = SCIMSettings.DadoMaxWidth * dMultiplier
        Settings.DadoExtension = SCIMSettings.DadoExtension * dMultiplier
        Settings.RabbetRectangle = SCIMSettings.RabbetRectangle
        Settings.RabbetMaxWidth = SCIMSettings.RabbetMaxWidth * dMultiplier
        Settings.RabbetExtension = SCIMSettings.RabbetExtension * dMultiplier
        Settings.SlotMaxWidth = SCIMSettings.SlotMaxWidth * dMultiplier
        Settings.SlotExtension = SCIMSettings.SlotExtension * dMultiplier
        Settings.MaxDrillDiameter = SCIMSettings.MaxHoleDiameter * dMultiplier
        Settings.HoleLayer = SCIMSettings.HoleLayer
        Settings.DimIncrementInch = SCIMSettings.DimIncrementInch
        Settings.DimIncrementMetric = SCIMSettings.DimIncrementMetric
        ' The file stores positive flags and Settings holds their inverse: Panelization True gives
        ' SuppressPanels False. PartRecognition below works the same way for SuppressPartRec.
        If SCIMSettings.Panelization Then
            Settings.SuppressPanels = False
        Else
            Settings.SuppressPanels = True
        End If
        If SCIMSettings.PartRecognition Then
            Settings.SuppressPartRec = False
        Else
            Settings.SuppressPartRec = True
        End If
        Settings.TrimToeKick = SCIMSettings.TrimToeKick
        ' Names differ between the two sides here. CreateAdditionalPocketGeo maps to
        ' DefinePocketInsideOutSide, and below CreateBackSideCSV maps to BackSideFileSeparate,
        ' PDFCutlistRows to numOfRowsPerPage and ExportFolder to JOBDirectory.
        Settings.DefinePocketInsideOutSide = SCIMSettings.CreateAdditionalPocketGeo
        Settings.OutSideClosedShape = SCIMSettings.OutSideClosedShape
        Settings.OutSideOpenShape = SCIMSettings.OutSideOpenShape
        Settings.OutSideSplitOpenShape = SCIMSettings.OutSideSplitOpenShape
        Settings.CutOutExtension = SCIMSettings.CutOutExtension * dMultiplier
        ' CutoutWidth is copied unscaled, while CutOutExtension above and MinRadius below are
        ' scaled.
        Settings.CutoutWidth = SCIMSettings.CutoutWidth
        Settings.MinRadius = SCIMSettings.MinRadius * dMultiplier
        Settings.BackSideFileSuffix = SCIMSettings.BackSideFileSuffix
        Settings.BackSideFileSeparate = SCIMSettings.CreateBackSideCSV
        Settings.BackSideDwg = SCIMSettings.CreateBackSideDwg
        Settings.IncludeOutSideWithBackSide = SCIMSettings.IncludeOutSideWithBackSide
        Settings.IncludeSideFeaturesWithBackSide = SCIMSettings.IncludeSideFeaturesWithBackSide

        Settings.ShowResultFolder = SCIMSettings.ShowResultFolder
        Settings.ExportAllGeos = SCIMSettings.ExportAllGeos
        Settings.UseExportSettings = SCIMSettings.UseExportSettings
        Settings.SuppressSolidOnExport = SCIMSettings.SuppressSolidOnExport
        Settings.numOfRowsPerPage = SCIMSettings.PDFCutlistRows
        Settings.ExportType = SCIMSettings.ExportType
        Settings.JOBDirectory = SCIMSettings.ExportFolder
        Settings.HatchColorIndex = SCIMSettings.HatchColorIndex
        Settings.IgnoreColorIndex = SCIMSettings.IgnoreColorIndex
        Settings.Transparency = SCIMSettings.Transparency
        Settings.LegacyCSV = SCIMSettings.LegacyCSV
        ' LayOutSpacing is a length and takes the unit factor; the flags and names around it are
        ' copied as stored.
        Settings.LayOutSpacing = SCIMSettings.LayOutSpacing * dMultiplier
        Settings.CreateThumbNail = SCIMSettings.CreateThumbNail
        Settings.SecondShift = SCIMSettings.SecondShift
        Settings.BindXREF = SCIMSettings.BindXREF
        Settings.MultiBodyNames = SCIMSettings.MultiBodyNames
        Settings.MultiBodyMaterials = SCIMSettings.MultiBodyMaterials
        Settings.PersistSCIMConnect = SCIMSettings.PersistSCIMConnect
        Settings.CreatePDFCutlist = SCIMSettings.CreatePDFCutlist
        Settings.AppearanceRec = SCIMSettings.AppearanceRec
        Settings.XSymbolDirection = SCIMSettings.XSymbolDirection
        Settings.TextureOption = SCIMSettings.TextureOption
        Settings.ShiftOutSideToZero = SCIMSettings.ShiftOutSideToZero
        Settings.ExtendedNestOption = SCIMSettings.ExtendedNestOption
        Settings.ExtendedNestLayer = SCIMSettings.ExtendedNestLayer
        Settings.ExtendedNestOffset = SCIMSettings.ExtendedNestOffset
        Settings.SideDetection = SCIMSettings.SideDetection


        ' Populate Layer & Color Collection
        If Settings.LayerNamesAndColorsCol Is Nothing Then Settings.LayerNamesAndColorsCol = New Collection
        ' The layer collection is created if missing and then emptied, so the file's list replaces
        ' any earlier entries rather than adding to them.
        Settings.LayerNamesAndColorsCol.Clear()

        ' Each file entry carries RGB values, and EntityColor.LookUpAci maps them to an AutoCAD
        ' Color Index, which is stored as USER_ColorIndex. Entries are added without a key, so
        ' repeated layer names are allowed.
        For Each LayerNamesAndColor In SCIMSettings.LayerNamesAndColorsCol
            LayerNameAndColor = New LayerNameAndColorStruc
            LayerNameAndColor.SCIM_LayerName = LayerNamesAndColor.Default_LayerName
            LayerNameAndColor.USER_LayerName = LayerNamesAndColor.Custom_LayerName
            LayerNameAndColor.USER_ColorIndex = EntityColor.LookUpAci(LayerNamesAndColor.R, LayerNamesAndColor.G, LayerNamesAndColor.B)

            Settings.LayerNamesAndColorsCol.Add(LayerNameAndColor)
        Next


        ' Populate Symbol Collection
        Settings.CurrentSymbolSettings.Clear()

        ' The Clear above has no Nothing check, so the symbol collection must already exist. Each
        ' symbol is keyed by its type in upper case, and Collection.Add throws on a duplicate key,
        ' so two entries whose types differ only in case stop the load.
        For Each SymCol In SCIMSettings.SymbolCol
            Symbol = New Appearance
            Symbol.SymAppearance = SymCol.Appearance
            Symbol.SymType = SymCol.Type
            ' Only the offset is scaled; a 0.125 offset becomes 3.175 in metric.
            Symbol.SymOffset = SymCol.Offset * dMultiplier
            Symbol.SymDescription = SymCol.Description


            ' With no Before or After position the item is appended, and the upper-case type key
            ' lets it be fetched by name.
            Settings.CurrentSymbolSettings.Add(Symbol, Symbol.SymType.ToUpper, Nothing, Nothing)
        Next


        ' Text and part number heights are scaled to drawing units; style, location, alignment,
        ' prefix and the flags are copied as stored.
        Settings.DisplayText = SCIMSettings.DisplayText
        Settings.TextHeight = SCIMSettings.TextHeight * dMultiplier
        Settings.TextStyle = SCIMSettings.TextStyle
        Settings.TextLocation = SCIMSettings.TextLocation
        Settings.TextAlignment = SCIMSettings.TextAlignment


        Settings.PartNumberOnTopOnly = SCIMSettings.PartNumberOnTopOnly
        Settings.PartNumberPrefix = SCIMSettings.PartNumberPrefix
        Settings.PartNumberTextHeight = SCIMSettings.PartNumberTextHeight * dMultiplier
        Settings.UsePartNumbers = SCIMSettings.UsePartNumbers

        ' Corner Cut
        Settings.MiterExtension = SCIMSettings.MiterExtension * dMultiplier
        ' Miter and bevel extensions are lengths and are scaled; the angle limits are copied
        ' unchanged.
        Settings.BevelExtension = SCIMSettings.BevelExtension * dMultiplier
        Settings.MaximumAngle = SCIMSettings.MaximumAngle
        Settings.MinimumAngle = SCIMSettings.MinimumAngle

        ' The hole and bevel colour lists and ForceBacksideToBottom are loaded only when
        ' SecondShift reads HWH in any case. Otherwise the lists stay as GetSolidCIMSettings left
        ' them and ForceBacksideToBottom is not touched.
        If Settings.SecondShift.ToUpper = "HWH" Then

            ' Populate Zalvovex Color
            For Each HoleCol In SCIMSettings.Holes
                ' Hole diameters and tolerances are copied without the unit factor, unlike
                ' MaxDrillDiameter above. Entries are added without a key, so repeated diameters
                ' are kept side by side.
                HoleColor = New ZalvovexDrillHoleColors
                HoleColor.Diameter = HoleCol.Diameter
                HoleColor.ColorIndex = EntityColor.LookUpAci(HoleCol.R, HoleCol.G, HoleCol.B)
                HoleColor.Tolerance = HoleCol.Tolerance

                Settings.DrillHoleColors.Add(HoleColor, Nothing, Nothing, Nothing)
            Next

            ' Populate Zalvovex Color
            For Each BevelCol In SCIMSettings.BevelAngles
                ' Each bevel entry keeps its angle, angle tolerance and layer override, and its
                ' RGB is turned into a colour index as for layers.
                BevelColor = New ZalvovexBevelColors
                BevelColor.Angle = BevelCol.Angle
                BevelColor.ColorIndex = EntityColor.LookUpAci(BevelCol.R, BevelCol.G, BevelCol.B)

                BevelColor.Tolerance = BevelCol.AngTolerance

                BevelColor.LayerOverride = BevelCol.LayerOverride

                Settings.BevelColorsCol.Add(BevelColor, Nothing, Nothing, Nothing)

            Next

            Settings.ForceBacksideToBottom = SCIMSettings.ForceBacksideToBottom
        End If

        ' CornerNotchMaxArea is copied outside the SecondShift test, so it is set for every file.
        Settings.CornerNotchMaxArea = SCIMSettings.CornerNotchMaxArea
    End Sub
    ''' <summary>
    ''' Copies the current Settings into SCIM_Settings and saves it as Settings.xml in
    ''' AppSettingsFolder. The lengths READSCIMSETTINGS scales are divided by dMultiplier, the
    ''' factor it scaled them by, back to inches; other values are written as Settings holds them.
    ''' Fields not assigned here keep whatever SCIM_Settings already holds.
    ''' </summary>
    Private Sub GenerateXML(ByRef SCIM_Settings As SCIMSettings, Optional dMultiplier As Double = 1)
        Dim SerializerController As New SettingsSerializer
        Dim LayerNameAndColor As SCIMSettings.LayerNameAndColor
        Dim Symbol As SCIMSettings.Symbol


        SCIM_Settings.CubeLimit = Settings.CubeLimit / dMultiplier
        SCIM_Settings.MaxThickness = Settings.Maxthickness / dMultiplier
        SCIM_Settings.MinThickness = Settings.Minthickness / dMultiplier
        SCIM_Settings.DadoRectangle = Settings.DadoRectangle
        SCIM_Settings.DadoMaxWidth = Settings.DadoMaxWidth / dMultiplier
        SCIM_Settings.DadoExtension = Settings.DadoExtension / dMultiplier
        SCIM_Settings.RabbetRectangle = Settings.RabbetRectangle
        SCIM_Settings.RabbetMaxWidth = Settings.RabbetMaxWidth / dMultiplier
        SCIM_Settings.RabbetExtension = Settings.RabbetExtension / dMultiplier
        SCIM_Settings.SlotMaxWidth = Settings.SlotMaxWidth / dMultiplier
        SCIM_Settings.SlotExtension = Settings.SlotExtension / dMultiplier
        SCIM_Settings.MaxHoleDiameter = Settings.MaxDrillDiameter / dMultiplier
        SCIM_Settings.HoleLayer = Settings.HoleLayer
        SCIM_Settings.DimIncrementInch = Settings.DimIncrementInch
        SCIM_Settings.DimIncrementMetric = Settings.DimIncrementMetric
        ' Settings holds suppression flags and the file holds the opposite sense, so each is
        ' inverted on the way out, matching LinkSettings.
        If Settings.SuppressPanels = True Then
            SCIM_Settings.Panelization = False
        Else
            SCIM_Settings.Panelization = True
        End If
        If Settings.SuppressPartRec = True Then
            SCIM_Settings.PartRecognition = False
        Else
            SCIM_Settings.PartRecognition = True
        End If
        SCIM_Settings.TrimToeKick = Settings.TrimToeKick
        SCIM_Settings.CreateAdditionalPocketGeo = Settings.DefinePocketInsideOutSide
        SCIM_Settings.OutSideClosedShape = Settings.OutSideClosedShape
        SCIM_Settings.OutSideOpenShape = Settings.OutSideOpenShape
        SCIM_Settings.OutSideSplitOpenShape = Settings.OutSideSplitOpenShape
        SCIM_Settings.CutOutExtension = Settings.CutOutExtension / dMultiplier
        SCIM_Settings.CutoutWidth = Settings.CutoutWidth
        SCIM_Settings.MinRadius = Settings.MinRadius
        SCIM_Settings.BackSideFileSuffix = Settings.BackSideFileSuffix
        SCIM_Settings.CreateBackSideCSV = Settings.BackSideFileSeparate
        SCIM_Settings.CreateBackSideDwg = Settings.BackSideDwg
        SCIM_Settings.IncludeOutSideWithBackSide = Settings.IncludeOutSideWithBackSide
        SCIM_Settings.IncludeSideFeaturesWithBackSide = Settings.IncludeSideFeaturesWithBackSide

        SCIM_Settings.ShowResultFolder = Settings.ShowResultFolder
        SCIM_Settings.ExportAllGeos = Settings.ExportAllGeos
        SCIM_Settings.UseExportSettings = Settings.UseExportSettings
        SCIM_Settings.SuppressSolidOnExport = Settings.SuppressSolidOnExport
        SCIM_Settings.PDFCutlistRows = Settings.numOfRowsPerPage
        SCIM_Settings.ExportType = Settings.ExportType
        SCIM_Settings.ExportFolder = Settings.JOBDirectory
        SCIM_Settings.HatchColorIndex = Settings.HatchColorIndex
        SCIM_Settings.IgnoreColorIndex = Settings.IgnoreColorIndex
        SCIM_Settings.Transparency = Settings.Transparency
        SCIM_Settings.LegacyCSV = Settings.LegacyCSV
        SCIM_Settings.LayOutSpacing = Settings.LayOutSpacing
        SCIM_Settings.CreateThumbNail = Settings.CreateThumbNail
        SCIM_Settings.SecondShift = Settings.SecondShift
        SCIM_Settings.BindXREF = Settings.BindXREF
        SCIM_Settings.MultiBodyNames = Settings.MultiBodyNames
        SCIM_Settings.MultiBodyMaterials = Settings.MultiBodyMaterials
        SCIM_Settings.PersistSCIMConnect = Settings.PersistSCIMConnect
        SCIM_Settings.CreatePDFCutlist = Settings.CreatePDFCutlist
        SCIM_Settings.AppearanceRec = Settings.AppearanceRec
        SCIM_Settings.XSymbolDirection = Settings.XSymbolDirection
        SCIM_Settings.TextureOption = Settings.TextureOption
        SCIM_Settings.ShiftOutSideToZero = Settings.ShiftOutSideToZero
        SCIM_Settings.ExtendedNestOption = Settings.ExtendedNestOption
        SCIM_Settings.ExtendedNestLayer = Settings.ExtendedNestLayer
        SCIM_Settings.SideDetection = Settings.SideDetection

        ' Populate Layer & Color Collection
        If Settings.LayerNamesAndColorsCol Is Nothing Then
            ' A missing or empty Settings layer list leaves the object's list alone when that list
            ' has entries, and fills defaults only when it is empty as well, so the file never
            ' gets an empty layer list.
            If SCIM_Settings.LayerNamesAndColorsCol.Count = 0 Then SCIM_Settings.PopulateDefaultLayersAndColors(SCIM_Settings)
        ElseIf Settings.LayerNamesAndColorsCol.Count = 0 Then
            If SCIM_Settings.LayerNamesAndColorsCol.Count = 0 Then SCIM_Settings.PopulateDefaultLayersAndColors(SCIM_Settings)
        Else
            ' Otherwise the object's list is replaced wholesale by copies of the Settings entries,
            ' in the order Settings holds them.
            SCIM_Settings.LayerNamesAndColorsCol.Clear()

            For Each Setting In Settings.LayerNamesAndColorsCol
                ' DirectCast needs every item to be a LayerNameAndColorStruc; any other item type
                ' throws InvalidCastException.
                Dim LayerNameAndColorStruc As LayerNameAndColorStruc = DirectCast(Setting, LayerNameAndColorStruc)


                LayerNameAndColor = New SCIMSettings.LayerNameAndColor
                LayerNameAndColor.Default_LayerName = LayerNameAndColorStruc.SCIM_LayerName
                LayerNameAndColor.Custom_LayerName = LayerNameAndColorStruc.USER_LayerName
                ' Both the colour index and the raw RGB are written. A load through LinkSettings
                ' recomputes the index from R, G and B, not from Custom_ColorIndex.
                LayerNameAndColor.Custom_ColorIndex = LayerNameAndColorStruc.USER_ColorIndex
                LayerNameAndColor.R = LayerNameAndColorStruc.R
                LayerNameAndColor.G = LayerNameAndColorStruc.G
                LayerNameAndColor.B = LayerNameAndColorStruc.B


                Call SCIM_Settings.LayerNamesAndColorsCol.Add(LayerNameAndColor)
            Next
        End If


        'Populate Symbol Collection
        If Settings.CurrentSymbolSettings Is Nothing Then
            ' The symbol list follows the same rule as the layer list: defaults only when both
            ' sides are empty, and full replacement when Settings has entries.
            If SCIM_Settings.SymbolCol.Count = 0 Then Call SCIM_Settings.PopulateDefaultSymbols(SCIM_Settings)
        ElseIf Settings.CurrentSymbolSettings.Count = 0 Then
            If SCIM_Settings.SymbolCol.Count = 0 Then Call SCIM_Settings.PopulateDefaultSymbols(SCIM_Settings)
        Else
            SCIM_Settings.SymbolCol.Clear()
            For Each Setting In Settings.CurrentSymbolSettings
                Dim Appearance = DirectCast(Setting, Settings.Appearance)

                Symbol = New SCIMSettings.Symbol
                Symbol.Appearance = Appearance.SymAppearance
                ' Types are written in upper case, matching the upper-case keys LinkSettings and
                ' both readers use for the symbol collection.
                Symbol.Type = Appearance.SymType.ToUpper
                Symbol.Offset = Appearance.SymOffset
                Symbol.Description = Appearance.SymDescription

                Call SCIM_Settings.SymbolCol.Add(Symbol)
            Next
        End If


        SCIM_Settings.DisplayText = Settings.DisplayText
        SCIM_Settings.TextHeight = Settings.TextHeight
        SCIM_Settings.TextStyle = Settings.TextStyle
        SCIM_Settings.TextLocation = Settings.TextLocation
        SCIM_Settings.TextAlignment = Settings.TextAlignment


        SCIM_Settings.PartNumberOnTopOnly = Settings.PartNumberOnTopOnly
        SCIM_Settings.PartNumberPrefix = Settings.PartNumberPrefix
        SCIM_Settings.PartNumberTextHeight = Settings.PartNumberTextHeight
        SCIM_Settings.UsePartNumbers = Settings.UsePartNumbers

        ' Corner Cut
        SCIM_Settings.MiterExtension = Settings.MiterExtension
        SCIM_Settings.BevelExtension = Settings.BevelExtension
        SCIM_Settings.MaximumAngle = Settings.MaximumAngle
        SCIM_Settings.MinimumAngle = Settings.MinimumAngle

        ' The object goes to Settings.xml in AppSettingsFolder, whichever file the values came
        ' from.
        SerializerController.SerializeConfiguration(AppSettingsFolder & "Settings.xml", SCIM_Settings)
    End Sub

    ''' <summary>
    ''' Parses the symbol settings file in the Symbols folder under AppSettingsFolder into Settings.
    ''' Its layout is the same as the tail of a .scim file: one Yes/No line for AppearanceRec, then
    ''' tag lines starting with # each followed by a fixed number of value lines. Lines that are
    ''' neither a tag nor consumed as a value are skipped.
    ''' </summary>
    Private Sub ReadCurrentSymbolSettings()
        Dim CurrentSymbolSettingsFileName As String = AppSettingsFolder & "Symbols\CurrentSymbolSettings.scim"
        Dim Line As String
        Dim Symbol As CabinetRecognition.Appearance
        Dim SymbolType As String

        'make default settings equal no until read from the setting file
        Settings.AppearanceRec = False
        Settings.TextureOption = False
        Settings.ExtendedNestOption = False
        Settings.SideDetection = False


        If File.Exists(CurrentSymbolSettingsFileName) Then
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(CurrentSymbolSettingsFileName)
            Try

            ' The symbol list is replaced only when the file exists; without the file the existing
            ' list is kept.
            Settings.CurrentSymbolSettings = New Collection

            ' First line will be Yes or No. So
            ' assigning value to DefaultAppearance.
            ' Now DefaultAppearance value is "Yes"
            Line = objStreamReader.ReadLine.Trim
            ' Any line containing YES in any case, such as yes or Yes, turns AppearanceRec on;
            ' anything else turns it off.
            If Line.ToUpper.Contains("YES") Then
                Settings.AppearanceRec = True
            Else
                Settings.AppearanceRec = False
            End If

            While Not objStreamReader.EndOfStream
                'second line is symbol type
                Line = objStreamReader.ReadLine.Trim

                ' Only lines starting with # open a block, and the text after # is the tag. Tags
                ' are tested with Contains in the order below, so any tag containing one of those
                ' words is read as that option rather than as a symbol.
                If Line.ToUpper.StartsWith("#") Then
                    ' Then Characters is the object type
                    ' Line should be something Like:  #WHITECUP, #WHITESTRUD Etc....
                    'symboltype is whitecup, whitestrud etc
                    SymbolType = Line.Substring(1)

                    'create new symbol that's part of the current symbol settings
                    'create new apperarance

                    'checking for next 4 lines of file.
                    If SymbolType.ToUpper.Contains("TEXTUREOPTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            Settings.TextureOption = True
                        Else
                            Settings.TextureOption = False
                        End If

                    ElseIf SymbolType.ToUpper.Contains("EXTENDEDNESTOPTION") Then
                        ' This option owns two value lines: the Yes/No flag, then the layer name,
                        ' kept as read.
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            Settings.ExtendedNestOption = True
                        Else
                            Settings.ExtendedNestOption = False
                        End If
                        Line = objStreamReader.ReadLine.Trim
                        Settings.ExtendedNestLayer = Line
                    ElseIf SymbolType.ToUpper.Contains("SIDEDETECTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            Settings.SideDetection = True
                        Else
                            Settings.SideDetection = False
                        End If
                    ElseIf SymbolType.ToUpper.Contains("DRAWINGOPTIONS") Then
                        ' DRAWINGOPTIONS owns five value lines in fixed order: display flag, text
                        ' height, style, location and alignment. TextHeight takes its string
                        ' through implicit conversion, so a non-numeric height throws.
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            Settings.DisplayText = True
                        Else
                            Settings.DisplayText = False
                        End If
                        Line = objStreamReader.ReadLine.Trim
                        Settings.TextHeight = Line
                        Line = objStreamReader.ReadLine.Trim
                        Settings.TextStyle = Line
                        Line = objStreamReader.ReadLine.Trim
                        Settings.TextLocation = Line
                        Line = objStreamReader.ReadLine.Trim
                        Settings.TextAlignment = Line
                    ElseIf SymbolType.ToUpper.Contains("XDIRECTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        ' A non-numeric direction line is consumed but ignored, leaving
                        ' XSymbolDirection unchanged.
                        If IsNumeric(Line) Then
                            Settings.XSymbolDirection = Line
                        End If
                    Else
                        ' Any other tag is a symbol type with three value lines: appearance,
                        ' description and offset. Each block must be complete: a file ending
                        ' inside one makes ReadLine return Nothing, Trim then throws, and the
                        ' Finally still closes the reader.
                        Symbol = New CabinetRecognition.Appearance
                        Symbol.SymType = SymbolType
                        Line = objStreamReader.ReadLine.Trim ' Next is My matching style
                        Symbol.SymAppearance = Line ' my STYLE now becomes STYLE
                        Line = objStreamReader.ReadLine.Trim ' Next is My Description
                        Symbol.SymDescription = Line
                        Line = objStreamReader.ReadLine.Trim ' Next is My Matching offset
                        Symbol.SymOffset = Line ' my OFFSET now becomes OFFSET

                        ' Keyed by upper-case type, so a repeated type throws on Add.
                        Settings.CurrentSymbolSettings.Add(Symbol, SymbolType.ToUpper, Nothing, Nothing)

                    End If
                End If

            End While
            Finally
            ' Close and Dispose run in Finally, so the file is released even when parsing throws.
            objStreamReader.Close()
            objStreamReader.Dispose()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Writes the current values as a line-based .scim file in AppSettingsFolder, in the order
    ''' READSCIMSETTINGS reads them. The file holds a header line, thirty unlabelled lines, tag
    ''' lines each followed by their values, and finally a copy of the symbol settings file.
    ''' Unlabelled lines are matched by position alone, so any change of order here needs the same
    ''' change in READSCIMSETTINGS.
    ''' </summary>
    Public Sub WRITESCIMSETTINGS()
        ' The symbol file copied at the end comes from the Symbols folder under AppFolder.
        Dim CurrentSymbolSettingsFileName As String = AppFolder & "Symbols\CurrentSymbolSettings.scim"
        Dim SCIMSettingsFileName As String
        SCIMSettingsFileName = AppSettingsFolder & "Settings.scim"

        ' File.Create makes or empties the file and is disposed at once to release its handle
        ' before the writer opens the same path. The False argument makes the writer overwrite
        ' rather than append.
        File.Create(SCIMSettingsFileName).Dispose()

        Dim objStreamWriter As New StreamWriter(SCIMSettingsFileName, False)

        ' The header must contain the text READSCIMSETTINGS checks for, or the reader deletes the
        ' file and writes it again. The version comes from the current user's registry, with an
        ' empty default when the value is missing.
        objStreamWriter.WriteLine("Solid-CIM 3D Settings File     Version: " & _
                                  Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "VERSION", ""))
        ' Store Normal settings
        objStreamWriter.WriteLine(CubeLimit)
        objStreamWriter.WriteLine(Maxthickness)
        objStreamWriter.WriteLine(Minthickness)
        objStreamWriter.WriteLine(MaxDrillDiameter)
        objStreamWriter.WriteLine(EvaluateWrite(DadoRectangle))
        objStreamWriter.WriteLine(DadoMaxWidth)
        objStreamWriter.WriteLine(DadoExtension)
        objStreamWriter.WriteLine(EvaluateWrite(RabbetRectangle))
        objStreamWriter.WriteLine(RabbetMaxWidth)
        objStreamWriter.WriteLine(RabbetExtension)
        objStreamWriter.WriteLine(SlotMaxWidth)
        objStreamWriter.WriteLine(SlotExtension)
        objStreamWriter.WriteLine(CutOutExtension)
        objStreamWriter.WriteLine(EvaluateWrite(TrimToeKick))
        objStreamWriter.WriteLine(EvaluateWrite(ExportAllGeos))
        objStreamWriter.WriteLine(LayOutSpacing)
        objStreamWriter.WriteLine(EvaluateWrite(BackSideDwg))
        objStreamWriter.WriteLine(HatchColorIndex)
        objStreamWriter.WriteLine(IgnoreColorIndex)
        objStreamWriter.WriteLine(Transparency)
        ' The next nine lines, from UsePartNumbers to ShowResultFolder, are the ones
        ' READSCIMSETTINGS reads only while the stream has more lines, using defaults otherwise.
        objStreamWriter.WriteLine(EvaluateWrite(UsePartNumbers))
        ' SuppressPanels is written in its suppress sense, the opposite of the Panelization flag
        ' in the XML file.
        objStreamWriter.WriteLine(EvaluateWrite(SuppressPanels))
        objStreamWriter.WriteLine(DimIncrementInch)
        objStreamWriter.WriteLine(DimIncrementMetric)
        objStreamWriter.WriteLine(EvaluateWrite(SuppressPartRec))
        objStreamWriter.WriteLine(numOfRowsPerPage)
        objStreamWriter.WriteLine(EvaluateWrite(UseExportSettings))
        objStreamWriter.WriteLine(EvaluateWrite(PersistSCIMConnect))
        objStreamWriter.WriteLine(EvaluateWrite(ShowResultFolder))

        ' AutoUpdateCheck is written literally as No or Yes, the exact text READSCIMSETTINGS
        ' compares against.
        If AutoUpdateCheck = False Then
            objStreamWriter.WriteLine("No")
        Else
            objStreamWriter.WriteLine("Yes")
        End If

        ' From here each value is preceded by its tag, and the tags appear in the order
        ' READSCIMSETTINGS tests for them.
        objStreamWriter.WriteLine("#BSSUFFIX")
        objStreamWriter.WriteLine(BackSideFileSuffix)

        objStreamWriter.WriteLine("#BSSEPARATE")
        objStreamWriter.WriteLine(EvaluateWrite(BackSideFileSeparate))

        objStreamWriter.WriteLine("#EXPORTTYPE")
        objStreamWriter.WriteLine(ExportType)

        objStreamWriter.WriteLine("#THUMBNAIL")
        objStreamWriter.WriteLine(EvaluateWrite(CreateThumbNail))

        objStreamWriter.WriteLine("#OUTSIDE")
        objStreamWriter.WriteLine(EvaluateWrite(IncludeOutSideWithBackSide))

        objStreamWriter.WriteLine("#XDIRECTION")
        objStreamWriter.WriteLine(XSymbolDirection)

        objStreamWriter.WriteLine("#EXTRAPOCKETGEO")
        objStreamWriter.WriteLine(EvaluateWrite(DefinePocketInsideOutSide))

        objStreamWriter.WriteLine("#LEGACYCSV")
        objStreamWriter.WriteLine(EvaluateWrite(LegacyCSV))


        ' An empty JOBDirectory writes an empty line. The reader then keeps its current folder, or
        ' falls back to a default folder when it has none.
        objStreamWriter.WriteLine("#EXPORTFOLDER")
        objStreamWriter.WriteLine(JOBDirectory)

        objStreamWriter.WriteLine("#SUPPRESSSOLID")
        objStreamWriter.WriteLine(EvaluateWrite(SuppressSolidOnExport))

        objStreamWriter.WriteLine("#SHIFTOUTSIDEGEOMETRY")
        objStreamWriter.WriteLine(EvaluateWrite(ShiftOutSideToZero))

        objStreamWriter.WriteLine("#CUTOUTWIDTH")
        ' CutoutWidth goes through EvaluateWrite as a flag, while MinRadius is written as a
        ' number.
        objStreamWriter.WriteLine(EvaluateWrite(CutoutWidth))

        objStreamWriter.WriteLine("#MINRADIUS")
        objStreamWriter.WriteLine(MinRadius)

        objStreamWriter.WriteLine("#OUTSIDECLOSEDSHAPE")
        objStreamWriter.WriteLine(EvaluateWrite(OutSideClosedShape))

        objStreamWriter.WriteLine("#OUTSIDEOPENSHAPE")
        objStreamWriter.WriteLine(EvaluateWrite(OutSideOpenShape))

        objStreamWriter.WriteLine("#OUTSIDESPLITOPENSHAPE")
        objStreamWriter.WriteLine(EvaluateWrite(OutSideSplitOpenShape))

        ' No colour block is written, so #HOLELAYER follows #OUTSIDESPLITOPENSHAPE directly.
        ' READSCIMSETTINGS handles this through ZalvovexMode.
        objStreamWriter.WriteLine("#HOLELAYER")
        objStreamWriter.WriteLine(HoleLayer)

        ' MULTIBODY is followed by two flags, names first and materials second.
        objStreamWriter.WriteLine("#MULTIBODY")
        objStreamWriter.WriteLine(EvaluateWrite(MultiBodyNames))
        objStreamWriter.WriteLine(EvaluateWrite(MultiBodyMaterials))


        ' PARTNUMBERING owns three lines: the top-only flag, the prefix and the text height.
        objStreamWriter.WriteLine("#PARTNUMBERING")
        objStreamWriter.WriteLine(EvaluateWrite(PartNumberOnTopOnly))
        objStreamWriter.WriteLine(PartNumberPrefix)
        objStreamWriter.WriteLine(PartNumberTextHeight)


        'Store the symbol information
        If File.Exists(CurrentSymbolSettingsFileName) Then

            ' Every line of the symbol file is copied trimmed, so its Yes/No line and tag blocks
            ' form the tail that READSCIMSETTINGS parses into the symbol list. Without that file
            ' the .scim ends after the part numbering block.
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(CurrentSymbolSettingsFileName)

            ' First Line will be either "Yes" or "No"
            Dim Line As String

            While Not objStreamReader.EndOfStream
                Line = objStreamReader.ReadLine.Trim
                objStreamWriter.WriteLine(Line)
            End While
            objStreamReader.Close()
            objStreamReader.Dispose()
        End If
        ' Disposing the writer flushes its buffered lines to the file.
        objStreamWriter.Dispose()
        objStreamWriter.Close()
    End Sub
    ''' <summary>
    ''' Parses a .scim file into Settings by position and by tag. The first twenty values are read
    ''' unconditionally. Later values are optional: a default is used when the stream ends, when a
    ''' tag is missing, or when FileLineCount is below a block's threshold. ColumnsAdded records a
    ''' missing tag; from then on blocks that test it stop reading and take defaults, and the
    ''' unmatched line stays in Line for the symbol section.
    ''' </summary>
    Public Sub READSCIMSETTINGS(FileName As String)
        Dim Line As String = ""
        Dim ColumnsAdded As Boolean = False
        Dim Symbol As CabinetRecognition.Appearance
        Dim SymbolType As String
        Dim LayerNameAndColor As LayerNameAndColorStruc

        ' The layer list is replaced with a new empty collection before parsing, and it is set to
        ' Nothing below if the colour block is absent.
        Settings.LayerNamesAndColorsCol = New Collection

        Dim ZalvovexMode As Boolean = False

        Dim dMultiplier As Double

        ' Same rule as LinkSettings: metric multiplies lengths by 25.4, imperial by 1, and any
        ' other value leaves dMultiplier at 0.
        Dim iMeasurement As Integer = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")

        If iMeasurement = MeasureSetting.Imperial Then
            dMultiplier = 1 'English
        ElseIf iMeasurement = MeasureSetting.Metric Then
            dMultiplier = 25.4 'Metric
        End If

        ' The whole file is read once just to count lines. Several optional blocks below run only
        ' when the count reaches their threshold, and a skipped block reads nothing.
        Dim FileLineCount As Integer = File.ReadAllLines(FileName).Length

        Dim objStreamReader As StreamReader
        objStreamReader = New StreamReader(FileName)
        Try

        Line = objStreamReader.ReadLine
        ' A file without the header text is deleted, and WRITESCIMSETTINGS writes Settings.scim in
        ' AppSettingsFolder from the values now held in Settings. That file is then opened with its
        ' header line skipped, so the reads below see the freshly written lines.
        If Line.Contains("Solid-CIM 3D Settings File") = False Then
            objStreamReader.Close()
            File.Delete(FileName)
            Call WRITESCIMSETTINGS()
            ' The reopened stream reads from AppSettingsFolder even when FileName pointed
            ' elsewhere, and the Finally below closes this new reader.
            objStreamReader = New StreamReader(AppSettingsFolder & "Settings.scim")
            'remove the first line
            objStreamReader.ReadLine()

        End If

        ' Each read converts the line to a number through implicit conversion. Lengths are
        ' multiplied by dMultiplier, so a stored 0.75 gives 19.05 in metric, while LayOutSpacing
        ' and the colour indexes are kept as read.
        CubeLimit = objStreamReader.ReadLine * dMultiplier
        Maxthickness = objStreamReader.ReadLine * dMultiplier
        Minthickness = objStreamReader.ReadLine * dMultiplier

        MaxDrillDiameter = objStreamReader.ReadLine * dMultiplier
        ' EvaluateRead gives True only for a line that is exactly Yes. Lines are not trimmed here,
        ' so yes, or Yes with a trailing space, reads as False.
        DadoRectangle = EvaluateRead(objStreamReader.ReadLine)

        DadoMaxWidth = objStreamReader.ReadLine * dMultiplier
        DadoExtension = objStreamReader.ReadLine * dMultiplier
        RabbetRectangle = EvaluateRead(objStreamReader.ReadLine)

        RabbetMaxWidth = objStreamReader.ReadLine * dMultiplier
        RabbetExtension = objStreamReader.ReadLine * dMultiplier
        SlotMaxWidth = objStreamReader.ReadLine * dMultiplier
        SlotExtension = objStreamReader.ReadLine * dMultiplier
        CutOutExtension = objStreamReader.ReadLine * dMultiplier
        TrimToeKick = EvaluateRead(objStreamReader.ReadLine)
        ExportAllGeos = EvaluateRead(objStreamReader.ReadLine)
        LayOutSpacing = objStreamReader.ReadLine
        BackSideDwg = EvaluateRead(objStreamReader.ReadLine)
        HatchColorIndex = objStreamReader.ReadLine
        IgnoreColorIndex = objStreamReader.ReadLine
        ' CByte throws for text that is not a number from 0 to 255, which ends parsing; the reader
        ' is still closed in Finally.
        Transparency = CByte(objStreamReader.ReadLine)          'added in 2012
        'MINOR SETTINGS NOT DISPLAYED IN THE GUI
        'Added 4/5/2013
        If objStreamReader.EndOfStream = False Then
            ' From here each value is optional: at end of stream a default is set, so a file that
            ' stops after Transparency still loads.
            UsePartNumbers = EvaluateRead(objStreamReader.ReadLine)
        Else
            UsePartNumbers = False
        End If

        If objStreamReader.EndOfStream = False Then
            ' The stored flag is already in the suppress sense and is copied straight to
            ' SuppressPanels.
            If EvaluateRead(objStreamReader.ReadLine) = True Then
                SuppressPanels = True
            Else
                SuppressPanels = False

            End If
        Else
            SuppressPanels = False
        End If
        If objStreamReader.EndOfStream = False Then
            ' The increments are kept as read; when the stream has ended, fixed defaults are used.
            DimIncrementInch = objStreamReader.ReadLine
        Else
            DimIncrementInch = "0.015625"
        End If
        If objStreamReader.EndOfStream = False Then
            DimIncrementMetric = objStreamReader.ReadLine
        Else
            DimIncrementMetric = "0.01"
        End If

        If objStreamReader.EndOfStream = False Then
            If EvaluateRead(objStreamReader.ReadLine) = True Then
                SuppressPartRec = True
            Else
                SuppressPartRec = False
            End If
        Else
            SuppressPartRec = False
        End If
        If objStreamReader.EndOfStream = False Then
            numOfRowsPerPage = objStreamReader.ReadLine
        Else
            numOfRowsPerPage = "50"
        End If
        If objStreamReader.EndOfStream = False Then
            UseExportSettings = EvaluateRead(objStreamReader.ReadLine)
        Else
            UseExportSettings = False
        End If
        If objStreamReader.EndOfStream = False Then
            PersistSCIMConnect = EvaluateRead(objStreamReader.ReadLine)
        Else
            PersistSCIMConnect = False
        End If
        If objStreamReader.EndOfStream = False Then
            ShowResultFolder = EvaluateRead(objStreamReader.ReadLine)
        Else
            ShowResultFolder = True
        End If
        ' AutoUpdateCheck is read only when the file has at least 93 lines. Below that the line is
        ' not consumed, so the next block sees it, and AutoUpdateCheck keeps its earlier value.
        If FileLineCount >= 93 Then
            If objStreamReader.EndOfStream = False Then
                Line = objStreamReader.ReadLine
                If Line = "Yes" Then
                    AutoUpdateCheck = True
                Else
                    AutoUpdateCheck = False
                End If
            Else
                AutoUpdateCheck = False
            End If
        End If

        ' The next three tagged blocks read a line whether or not ColumnsAdded is set, and each
        ' clears ColumnsAdded on a match. A miss sets the default, sets ColumnsAdded and leaves
        ' the line it read in Line.
        If objStreamReader.EndOfStream = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#BSSUFFIX") = True Then
                BackSideFileSuffix = objStreamReader.ReadLine
                ColumnsAdded = False
            Else
                BackSideFileSuffix = "_BACK"
                ColumnsAdded = True
            End If
        Else
            BackSideFileSuffix = "_BACK"
        End If

        If objStreamReader.EndOfStream = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#BSSEPARATE") = True Then
                BackSideFileSeparate = EvaluateRead(objStreamReader.ReadLine)
                ColumnsAdded = False
            Else
                BackSideFileSeparate = False
                ColumnsAdded = True
            End If
        Else
            BackSideFileSeparate = False
        End If

        If objStreamReader.EndOfStream = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#EXPORTTYPE") = True Then
                ExportType = objStreamReader.ReadLine
                ColumnsAdded = False
            Else
                ExportType = "DWG"
                ColumnsAdded = True
            End If
        Else
            ExportType = "DWG"
        End If


        ' From THUMBNAIL on, a block reads only while ColumnsAdded is False. After one missing
        ' tag, the later blocks take defaults without consuming lines.
        If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#THUMBNAIL") = True Then
                CreateThumbNail = EvaluateRead(objStreamReader.ReadLine)
                ColumnsAdded = False
            Else
                CreateThumbNail = False
                ColumnsAdded = True
            End If
        Else
            CreateThumbNail = False
        End If
        ' Each later block also needs FileLineCount to reach its threshold. A shorter file skips
        ' the block without reading, so its default applies and ColumnsAdded is unchanged.
        If FileLineCount >= 95 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                ' StartsWith("#OUTSIDE") is also true for the three #OUTSIDE...SHAPE tags, so the
                ' test relies on #OUTSIDE standing at this position in the file.
                If Line.StartsWith("#OUTSIDE") = True Then
                    IncludeOutSideWithBackSide = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    IncludeOutSideWithBackSide = False
                    ColumnsAdded = True
                End If
            Else
                IncludeOutSideWithBackSide = False
            End If
        Else
            IncludeOutSideWithBackSide = False
        End If

        'Symbol angle
        If FileLineCount >= 97 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#XDIRECTION") = True Then
                    ' The direction line is assigned without a numeric check, unlike the
                    ' XDIRECTION tag in the symbol section.
                    XSymbolDirection = objStreamReader.ReadLine
                    ColumnsAdded = False
                Else
                    XSymbolDirection = 0
                    ColumnsAdded = True
                End If
            Else
                XSymbolDirection = 0
            End If
        Else
            XSymbolDirection = 0
        End If

        ' Insert will insert the GEO that can be toggled off to the outside of a pocket
        '   Removing and assuming the added GEO some of the time
        ' Order Changes slightly from older version. Row orders from 48-52, shown below.
        If FileLineCount >= 99 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#EXTRAPOCKETGEO") = True Then
                    DefinePocketInsideOutSide = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    DefinePocketInsideOutSide = False
                    ColumnsAdded = True
                End If
            Else
                DefinePocketInsideOutSide = False
            End If
        Else
            DefinePocketInsideOutSide = False
        End If

        ' Legacy CSV will export a CSV without a Row layer or Contour layer for current exports.
        If FileLineCount >= 101 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#LEGACYCSV") = True Then
                    LegacyCSV = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    LegacyCSV = False
                    ColumnsAdded = True
                End If
            Else
                LegacyCSV = False
            End If
        Else
            LegacyCSV = False
        End If

        ' Add option to put a default folder. The command "setenv" resets the folder (ie defaultexport), but cab exports don't always come to that folder.
        If FileLineCount >= 103 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#EXPORTFOLDER") = True Then
                    Line = objStreamReader.ReadLine ' Next line is status setting
                    If Line <> "" Then
                        JOBDirectory = Line
                    ElseIf JOBDirectory = "" Then
                        JOBDirectory = "C:\zalrelio_work\SCIM\"
                    End If
                    ColumnsAdded = False
                Else
                    If JOBDirectory = "" Then
                        JOBDirectory = "C:\zalrelio_work\SCIM\"
                    End If
                    ColumnsAdded = True
                End If
            End If
        End If

        ' The SUPPRESSSOLID and SHIFTOUTSIDEGEOMETRY blocks share one threshold and are read one
        ' after the other.
        If FileLineCount >= 107 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#SUPPRESSSOLID") = True Then
                    SuppressSolidOnExport = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    SuppressSolidOnExport = False
                    ColumnsAdded = True
                End If
            Else
                SuppressSolidOnExport = False
            End If
            '***** NOTE: THIS LINE IS NO LONGER AVAILABLE ON THE GUI OR IN THE SETTINGS
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#SHIFTOUTSIDEGEOMETRY") = True Then
                    ShiftOutSideToZero = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    ShiftOutSideToZero = False
                    ColumnsAdded = True
                End If
            Else
                ShiftOutSideToZero = False
            End If

        Else
            SuppressSolidOnExport = False
            ShiftOutSideToZero = False
        End If

        ' CutoutWidth is stored as a Yes/No flag, while MinRadius is a number read without the
        ' unit factor.
        If FileLineCount >= 111 Then
            ' Added CutoutWidth and MinRadius
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#CUTOUTWIDTH") = True Then
                    CutoutWidth = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    CutoutWidth = False
                    ColumnsAdded = True
                End If
            Else
                CutoutWidth = False
            End If
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#MINRADIUS") = True Then
                    MinRadius = objStreamReader.ReadLine
                    ColumnsAdded = False
                Else
                    MinRadius = 0.0
                    ColumnsAdded = True
                End If
            Else
                MinRadius = 0.0
            End If
        Else
            CutoutWidth = False
            MinRadius = 0.0
        End If

        ' The three outside-shape flags share one threshold and are read in a fixed order: closed,
        ' open, then split open.
        If FileLineCount >= 117 Then
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#OUTSIDECLOSEDSHAPE") = True Then
                    OutSideClosedShape = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    OutSideClosedShape = False
                    ColumnsAdded = True
                End If
            Else
                OutSideClosedShape = False
            End If
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#OUTSIDEOPENSHAPE") = True Then
                    OutSideOpenShape = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    OutSideOpenShape = False
                    ColumnsAdded = True
                End If
            Else
                OutSideOpenShape = False
            End If
            If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
                Line = objStreamReader.ReadLine
                If Line.StartsWith("#OUTSIDESPLITOPENSHAPE") = True Then
                    OutSideSplitOpenShape = EvaluateRead(objStreamReader.ReadLine)
                    ColumnsAdded = False
                Else
                    OutSideSplitOpenShape = False
                    ColumnsAdded = True
                End If
            Else
                OutSideSplitOpenShape = False
            End If
        Else
            OutSideClosedShape = False
            OutSideOpenShape = False
            OutSideSplitOpenShape = False
        End If

        ' The colour block has no FileLineCount threshold. It opens with #COLORSANDLAYERS, holds
        ' one line per layer as SCIM name, user name and R:G:B, and closes with the same tag; for
        ' example A,B,255:0:0 gives R 255, G 0, B 0.
        If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#COLORSANDLAYERS") = True Then
                Line = objStreamReader.ReadLine
                Do Until Line = "#COLORSANDLAYERS"
                    ' A line with fewer than three comma parts, or fewer than three colon parts,
                    ' throws IndexOutOfRangeException. Reaching end of file before the closing tag
                    ' makes Line Nothing, so Split throws.
                    Dim Parts As String() = Line.Split(","c)
                    LayerNameAndColor.SCIM_LayerName = Parts(0)
                    LayerNameAndColor.USER_LayerName = Parts(1)
                    LayerNameAndColor.R = CByte(Parts(2).Split(":"c)(0))
                    LayerNameAndColor.G = CByte(Parts(2).Split(":"c)(1))
                    LayerNameAndColor.B = CByte(Parts(2).Split(":"c)(2))

                    ' Determine the color from rgb
                    LayerNameAndColor.USER_ColorIndex = EntityColor.LookUpAci(LayerNameAndColor.R, LayerNameAndColor.G, LayerNameAndColor.B)

                    ' Dont supply the optional key. The key will always be a duplicate as are many of the values other than colorIndex
                    Settings.LayerNamesAndColorsCol.Add(LayerNameAndColor, Nothing, Nothing, Nothing)
                    Line = objStreamReader.ReadLine
                Loop
            ElseIf Line.StartsWith("#HOLELAYER") = True Then
                ColumnsAdded = False
                ' Here #HOLELAYER stands where #COLORSANDLAYERS was expected, and its tag line is
                ' already consumed. ZalvovexMode tells the hole layer step below to test Line as
                ' it stands rather than read another line. WRITESCIMSETTINGS writes no colour
                ' block, so the files it writes take this path.
                ZalvovexMode = True
            Else
                ' With neither tag found, the layer list becomes Nothing, which GenerateXML
                ' handles through its Nothing branch.
                Settings.LayerNamesAndColorsCol = Nothing
                ColumnsAdded = True
            End If
        Else
            Settings.LayerNamesAndColorsCol = Nothing
        End If

        '''' HOLE LAYER
        If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
            If ZalvovexMode = False Then Line = objStreamReader.ReadLine
            If Line.StartsWith("#HOLELAYER") = True Then
                HoleLayer = objStreamReader.ReadLine
                ColumnsAdded = False
            Else
                HoleLayer = 1   ' Fresh install The default Hole Layer is ONE instead of the Faceside Layer
                ColumnsAdded = True
            End If
        Else
            HoleLayer = 1
        End If


        '''' MultiBody
        If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#MULTIBODY") = True Then
                ' These two flags are set on Settings directly, names first and then materials,
                ' matching the write order.
                Settings.MultiBodyNames = EvaluateRead(objStreamReader.ReadLine)
                Settings.MultiBodyMaterials = EvaluateRead(objStreamReader.ReadLine)
                ColumnsAdded = False
            Else
                Settings.MultiBodyNames = False
                Settings.MultiBodyMaterials = False
                ColumnsAdded = True
            End If
        Else
            Settings.MultiBodyNames = False
            Settings.MultiBodyMaterials = False
        End If


        If Not objStreamReader.EndOfStream And ColumnsAdded = False Then
            Line = objStreamReader.ReadLine
            If Line.StartsWith("#PARTNUMBERING") = True Then
                PartNumberOnTopOnly = EvaluateRead(objStreamReader.ReadLine)
                PartNumberPrefix = objStreamReader.ReadLine
                PartNumberTextHeight = objStreamReader.ReadLine
                ColumnsAdded = False
            Else
                PartNumberOnTopOnly = False
                PartNumberPrefix = ""
                ' When the tag is missing, a text height stored in the current user's registry is
                ' taken over once and the value is then deleted, so a later load without the tag
                ' falls back to 1.
                If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                    PartNumberTextHeight = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "")

                    ' Clean up registry
                    Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                        regKey.DeleteValue("PartNumberTextHeight")
                    End Using
                Else
                    PartNumberTextHeight = 1
                End If

                ColumnsAdded = True
            End If
        Else
            ' The same registry takeover runs when the stream ended before this block.
            ' ColumnsAdded is set here too, but since the stream has ended the symbol section
            ' below is not entered.
            PartNumberOnTopOnly = False
            PartNumberPrefix = ""
            If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                PartNumberTextHeight = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "")

                ' Clean up registry
                Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                    regKey.DeleteValue("PartNumberTextHeight")
                End Using
            Else
                PartNumberTextHeight = 1
            End If

            ColumnsAdded = True
        End If


        ' COPYOLDSETTINGS Will get inserted here and transfer the older lines to the new
        ' Symbol list only on upgrade.
        If objStreamReader.EndOfStream = False Then

            ' Update symbol with default values
            If ColumnsAdded Then
                ' After a missing tag, the line already held in Line is used as the AppearanceRec
                ' line instead of reading a new one; otherwise the next line is read.
                If Line.ToUpper.Contains("YES") Then
                    AppearanceRec = True
                Else
                    AppearanceRec = False
                End If
            Else
                Line = objStreamReader.ReadLine.Trim
                If Line.ToUpper.Contains("YES") Then
                    AppearanceRec = True
                Else
                    AppearanceRec = False
                End If
            End If

            ' The loop parses the same tag blocks as ReadCurrentSymbolSettings. It adds symbols to
            ' the existing Settings.CurrentSymbolSettings without creating a new collection, so
            ' that collection must exist already.
            While Not objStreamReader.EndOfStream
                'second line is symbol type
                Line = objStreamReader.ReadLine.Trim

                If Line.ToUpper.StartsWith("#") Then
                    ' Then Characters is the object type
                    ' Line should be something Like:  #WHITECUP, #WHITESTRUD Etc....
                    'symboltype is whitecup, whitestrud etc
                    SymbolType = Line.Substring(1)

                    'create new symbol that's part of the current symbol settings
                    'create new apperarance

                    'checking for next 4 lines of file.
                    If SymbolType.ToUpper.Contains("TEXTUREOPTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            TextureOption = True
                        Else
                            TextureOption = False
                        End If

                    ElseIf SymbolType.ToUpper.Contains("EXTENDEDNESTOPTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            ExtendedNestOption = True
                        Else
                            ExtendedNestOption = False
                        End If
                        Line = objStreamReader.ReadLine.Trim
                        ExtendedNestLayer = Line
                    ElseIf SymbolType.ToUpper.Contains("SIDEDETECTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            SideDetection = True
                        Else
                            SideDetection = False
                        End If
                    ElseIf SymbolType.ToUpper.Contains("DRAWINGOPTIONS") Then

                        Line = objStreamReader.ReadLine.Trim
                        If Line.ToUpper.Contains("YES") Then
                            DisplayText = True
                        Else
                            DisplayText = False
                        End If
                        Line = objStreamReader.ReadLine.Trim
                        TextHeight = Line
                        Line = objStreamReader.ReadLine.Trim
                        TextStyle = Line
                        Line = objStreamReader.ReadLine.Trim
                        TextLocation = Line
                        Line = objStreamReader.ReadLine.Trim
                        TextAlignment = Line
                    ElseIf SymbolType.ToUpper.Contains("XDIRECTION") Then
                        Line = objStreamReader.ReadLine.Trim
                        If IsNumeric(Line) Then
                            XSymbolDirection = Line
                        End If
                    Else
                        ' assign the updated rec values to the same place as before
                        Symbol = New CabinetRecognition.Appearance

                        Symbol.SymType = SymbolType
                        Line = objStreamReader.ReadLine.Trim ' Next is My matching style
                        Symbol.SymAppearance = Line ' my STYLE now becomes STYLE
                        Line = objStreamReader.ReadLine.Trim ' Next is My Description
                        Symbol.SymDescription = Line
                        Line = objStreamReader.ReadLine.Trim ' Next is My Matching offset
                        Symbol.SymOffset = Line ' my OFFSET now becomes OFFSET


                        ' Keyed by upper-case type, so a type already in the list, whether from
                        ' this file or from earlier, throws on Add.
                        Settings.CurrentSymbolSettings.Add(Symbol, SymbolType.ToUpper, Nothing, Nothing)

                    End If
                End If

            End While 'not objStreamReader.EndOfStream
        End If

        Finally
        ' Closes whichever reader is current, including the one reopened after a rewrite.
        objStreamReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 25.4 when MEASUREMENT equals the metric setting and 1 for any other value, so unlike
    ''' the inline checks it never yields 0.
    ''' </summary>
    Private Function LengthMultiplier() As Double
        If CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")) = MeasureSetting.Metric Then
            Return 25.4
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Turns a flag into the Yes/No text the .scim format uses. The parameter is untyped, so a
    ''' value equal to False gives No, and anything that compares unequal to False gives Yes.
    ''' </summary>
    Public Function EvaluateWrite(TextYesNo)
        Dim Result As String
        If TextYesNo = False Then
            Result = "No"
        Else
            Result = "Yes"
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Inverse of EvaluateWrite, with an exact, case-sensitive match on Yes. Result is a String, so
    ''' the function returns True or False as text, which becomes a Boolean when callers assign it
    ''' to a flag.
    ''' </summary>
    Public Function EvaluateRead(TextYesNo)
        Dim Result As String
        If TextYesNo = "Yes" Then
            Result = True
        Else
            Result = False
        End If
        Return Result
    End Function

End Module
