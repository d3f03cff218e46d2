' Loads a line-oriented settings text file into the shared Settings object and sets several window
' controls from it. The file is read strictly in sequence: a header line, a fixed block of
' untagged values, then optional sections that each start with a "#TAG" line. The total line count
' is measured first and decides which later sections are even attempted. The NoSuffixPresent flag
' works with it: once a tag is missing, the flag skips most of the sections after it and gives
' them defaults. The method ends by rebuilding the ten-entry symbol collection and calling the
' combo-box setup helpers, which rely on the collections filled here.
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Windows
Imports Microsoft.Win32

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Reads FileName from start to end and overwrites Settings fields in a fixed order. A value
    ''' that CDbl, CInt or CByte cannot convert throws, and nothing in this method catches it, so a
    ''' partly read file leaves Settings half updated.
    ''' </summary>
    Public Sub ReadSettings(ByVal FileName As String)

        Dim SettingLine As String
        ' Total number of lines in the file, counted before parsing. Several optional sections are
        ' attempted only when the file has at least a given number of lines.
        Dim LineCount As Integer

        ' Becomes True when a section's expected tag line is not found. Most later sections check
        ' it and take their defaults without reading, so one missing tag stops tagged parsing for
        ' what follows.
        Dim NoSuffixPresent As Boolean

        ' The file is read whole here only to count its lines; the StreamReader below opens it
        ' again and parses it from the first line.
        LineCount = IO.File.ReadAllLines(FileName).Length

        SettingLine = ""
        NoSuffixPresent = False

        ' Reused for each layer line; a new instance is created for every row, so each collection
        ' entry is its own object.
        Dim LayerNameAndColorRec As SCIMSettings.LayerNameAndColor
        ' Reused for each of the ten symbol entries; each branch creates a fresh instance before
        ' filling it.
        Dim SymbolRec As SCIMSettings.Symbol

        Using SettingsReader As New IO.StreamReader(FileName)

            ' The first line is skipped unread, so the values begin on the second line.
            SettingsReader.ReadLine()

            ' The untagged values that follow depend only on position, one line per field. Adding,
            ' removing or reordering a line in the file moves every later field. CDbl follows the
            ' current culture's decimal separator.
            Settings.CubeLimit = CDbl(SettingsReader.ReadLine)
            Settings.MaxThickness = CDbl(SettingsReader.ReadLine)
            Settings.MinThickness = CDbl(SettingsReader.ReadLine)
            Settings.MaxHoleDiameter = CDbl(SettingsReader.ReadLine)
            ' EvaluateRead turns the raw line into the value stored in these flag-style fields;
            ' every untagged flag line goes through it.
            Settings.DadoRectangle = EvaluateRead(SettingsReader.ReadLine)
            Settings.DadoMaxWidth = CDbl(SettingsReader.ReadLine)
            Settings.DadoExtension = CDbl(SettingsReader.ReadLine)
            Settings.RabbetRectangle = EvaluateRead(SettingsReader.ReadLine)
            Settings.RabbetMaxWidth = CDbl(SettingsReader.ReadLine)
            Settings.RabbetExtension = CDbl(SettingsReader.ReadLine)
            Settings.SlotMaxWidth = CDbl(SettingsReader.ReadLine)
            Settings.SlotExtension = CDbl(SettingsReader.ReadLine)
            Settings.CutOutExtension = CDbl(SettingsReader.ReadLine)
            Settings.TrimToeKick = EvaluateRead(SettingsReader.ReadLine)
            Settings.ExportAllGeos = EvaluateRead(SettingsReader.ReadLine)
            Settings.LayOutSpacing = CDbl(SettingsReader.ReadLine)
            Settings.CreateBackSideDwg = EvaluateRead(SettingsReader.ReadLine)
            Settings.HatchColorIndex = CInt(SettingsReader.ReadLine)
            Settings.IgnoreColorIndex = CInt(SettingsReader.ReadLine)
            ' CByte throws OverflowException for any value outside 0 to 255, which ends the whole
            ' load.
            Settings.Transparency = CByte(SettingsReader.ReadLine)
            Settings.UsePartNumbers = EvaluateRead(SettingsReader.ReadLine)

            ' The stored flag is the inverse of the file value: a line that EvaluateRead reads as
            ' True sets Panelization to False.
            If EvaluateRead(SettingsReader.ReadLine) = True Then
                Settings.Panelization = False
            Else
                Settings.Panelization = True
            End If

            Settings.DimIncrementInch = CDbl(SettingsReader.ReadLine)
            Settings.DimIncrementMetric = CDbl(SettingsReader.ReadLine)

            ' Inverted like Panelization: a True line in the file turns PartRecognition off.
            If EvaluateRead(SettingsReader.ReadLine) = True Then
                Settings.PartRecognition = False
            Else
                Settings.PartRecognition = True
            End If

            Settings.PDFCutlistRows = CInt(SettingsReader.ReadLine)
            Settings.UseExportSettings = EvaluateRead(SettingsReader.ReadLine)
            Settings.PersistSCIMConnect = EvaluateRead(SettingsReader.ReadLine)
            Settings.ShowResultFolder = EvaluateRead(SettingsReader.ReadLine)
            ' A file of at least 93 lines carries one extra line at this position, which is
            ' consumed and discarded so the tag probes below start on the right line.
            If LineCount >= 93 Then
                SettingsReader.ReadLine()
            End If

            ' These first three tagged sections do not check NoSuffixPresent, so each of them
            ' probes one line even after an earlier tag was missing. If the tag does not match,
            ' the line read is dropped and the default applies.
            If SettingsReader.EndOfStream = False Then

                SettingLine = SettingsReader.ReadLine()

                ' A tag section is the tag line followed by its value line(s); StartsWith allows
                ' text after the tag on the same line.
                If SettingLine.StartsWith("#BSSUFFIX") Then
                    Settings.BackSideFileSuffix = SettingsReader.ReadLine()
                    NoSuffixPresent = False
                Else
                    ' "_BACK" is the default suffix, used when the tag is absent or the stream has
                    ' ended.
                    Settings.BackSideFileSuffix = "_BACK"
                    NoSuffixPresent = True
                End If
            Else
                ' At end of stream the flag is left unchanged; only a line that is present but
                ' untagged sets it.
                Settings.BackSideFileSuffix = "_BACK"
            End If

            If SettingsReader.EndOfStream = False Then

                ' When the line is not #BSSEPARATE, it is consumed anyway and CreateBackSideCSV
                ' falls back to False.
                SettingLine = SettingsReader.ReadLine()

                If SettingLine.StartsWith("#BSSEPARATE") Then
                    Settings.CreateBackSideCSV = EvaluateRead(SettingsReader.ReadLine)
                    NoSuffixPresent = False
                Else
                    Settings.CreateBackSideCSV = False
                    NoSuffixPresent = True

                End If
            Else
                Settings.CreateBackSideCSV = False
            End If

            If SettingsReader.EndOfStream = False Then


                SettingLine = SettingsReader.ReadLine()

                ' A missing #EXPORTTYPE gives "DWG". The value line is stored as read, with no
                ' check against a list of types.
                If SettingLine.StartsWith("#EXPORTTYPE") Then
                    Settings.ExportType = SettingsReader.ReadLine()
                    NoSuffixPresent = False
                Else
                    Settings.ExportType = "DWG"
                    NoSuffixPresent = True
                End If
            Else
                Settings.ExportType = "DWG"
            End If

            ' From here on each section is read only while the stream has data and no earlier tag
            ' was missing. Example: a file with no #THUMBNAIL tag sets the flag here, and
            ' #OUTSIDE, #XDIRECTION and the others all take their defaults without reading.
            If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                SettingLine = SettingsReader.ReadLine()

                If SettingLine.StartsWith("#THUMBNAIL") Then
                    Settings.CreateThumbNail = EvaluateRead(SettingsReader.ReadLine)
                    NoSuffixPresent = False
                Else
                    Settings.CreateThumbNail = False
                    NoSuffixPresent = True

                End If
            Else
                Settings.CreateThumbNail = False
            End If

            ' The line-count gate is checked before the stream. A 94-line file skips this section
            ' without reading a line, so the next line stays available for the following sections.
            If LineCount >= 95 Then
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#OUTSIDE") Then
                        Settings.IncludeOutSideWithBackSide = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.IncludeOutSideWithBackSide = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.IncludeOutSideWithBackSide = False
                End If
            Else
                Settings.IncludeOutSideWithBackSide = False

            End If

            ' Sections gated at 97 lines or more set the X symbol direction combo rather than only
            ' a Settings field.
            If LineCount >= 97 Then
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#XDIRECTION") Then
                        ' The angle is read as a Double, and the Select matches exact numeric
                        ' values. For example, 90 selects ComboYPos, while 45 matches no case and
                        ' leaves the combo's current selection.
                        Settings.XSymbolDirection = CDbl(SettingsReader.ReadLine)
                        Select Case Settings.XSymbolDirection
                            Case 0
                                ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                            Case 90
                                ComboBoxXSymbolDirection.SelectedItem = ComboYPos
                            Case 180
                                ComboBoxXSymbolDirection.SelectedItem = ComboXNeg
                            Case 270
                                ComboBoxXSymbolDirection.SelectedItem = ComboYNeg
                        End Select
                        NoSuffixPresent = False

                    Else
                        ' When the tag is missing, only the combo is reset to ComboXPos;
                        ' Settings.XSymbolDirection keeps its earlier value.
                        ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                        NoSuffixPresent = True

                    End If
                Else
                    ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                End If
            Else
                ComboBoxXSymbolDirection.SelectedItem = ComboXPos

            End If


            If LineCount >= 99 Then
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    ' The line-count thresholds rise with each section (99, 101, 103, ...). A file
                    ' just above one threshold is attempted for that section but not the next.
                    If SettingLine.StartsWith("#EXTRAPOCKETGEO") Then
                        Settings.CreateAdditionalPocketGeo = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.CreateAdditionalPocketGeo = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.CreateAdditionalPocketGeo = False
                End If
            Else
                Settings.CreateAdditionalPocketGeo = False

            End If

            If LineCount >= 101 Then
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#LEGACYCSV") Then
                        Settings.LegacyCSV = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.LegacyCSV = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.LegacyCSV = False
                End If
            Else
                Settings.LegacyCSV = False

            End If

            If LineCount >= 103 Then
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#EXPORTFOLDER") Then
                        ' The folder path is stored as read, with no check that it exists. A
                        ' missing tag gives an empty string.
                        Settings.ExportFolder = SettingsReader.ReadLine
                        NoSuffixPresent = False
                    Else
                        Settings.ExportFolder = ""
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.ExportFolder = ""
                End If
            Else
                Settings.ExportFolder = ""
            End If

            ' One 107-line gate covers two sections, #SUPPRESSSOLID then #SHIFTOUTSIDEGEOMETRY. If
            ' the first tag is missing, the second is not read and takes its default.
            If LineCount >= 107 Then

                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#SUPPRESSSOLID") Then
                        Settings.SuppressSolidOnExport = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.SuppressSolidOnExport = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.SuppressSolidOnExport = False
                End If


                ' Still runs after the first section's tag failed, but the flag check then sends
                ' it straight to the default branch.
                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#SHIFTOUTSIDEGEOMETRY") Then
                        Settings.ShiftOutSideToZero = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.ShiftOutSideToZero = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.ShiftOutSideToZero = False
                End If


            Else
                Settings.SuppressSolidOnExport = False
                Settings.ShiftOutSideToZero = False
            End If

            ' The 111-line gate covers #CUTOUTWIDTH and #MINRADIUS together, in that order.
            If LineCount >= 111 Then

                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#CUTOUTWIDTH") Then
                        Settings.CutoutWidth = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.CutoutWidth = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.CutoutWidth = False
                End If


                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#MINRADIUS") Then
                        ' MinRadius is numeric, read with CDbl. Its default is 0 whenever the
                        ' section is skipped or its tag is missing.
                        Settings.MinRadius = CDbl(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.MinRadius = 0
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.MinRadius = 0
                End If

            Else
                Settings.CutoutWidth = False
                Settings.MinRadius = 0
            End If

            ' The 117-line gate covers three shape sections read in a fixed order: closed, open,
            ' then split-open. Each one depends on the previous one's tag having matched.
            If LineCount >= 117 Then

                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#OUTSIDECLOSEDSHAPE") Then
                        Settings.OutSideClosedShape = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.OutSideClosedShape = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.OutSideClosedShape = False
                End If


                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#OUTSIDEOPENSHAPE") Then
                        Settings.OutSideOpenShape = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.OutSideOpenShape = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.OutSideOpenShape = False
                End If

                If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then


                    SettingLine = SettingsReader.ReadLine()

                    If SettingLine.StartsWith("#OUTSIDESPLITOPENSHAPE") Then
                        Settings.OutSideSplitOpenShape = EvaluateRead(SettingsReader.ReadLine)
                        NoSuffixPresent = False
                    Else
                        Settings.OutSideSplitOpenShape = False
                        NoSuffixPresent = True

                    End If
                Else
                    Settings.OutSideSplitOpenShape = False
                End If

            Else
                ' Below the line-count gate, all three shape flags are reset to False so values
                ' from an earlier load do not carry over.
                Settings.OutSideSplitOpenShape = False
                Settings.OutSideClosedShape = False
                Settings.OutSideOpenShape = False
            End If

            ' Set when a tag probe reads a line that turns out to be the appearance line. The
            ' appearance step further down then reuses SettingLine instead of reading a new line.
            Dim FirstLineIsMissing As Boolean = False
            If Not SettingsReader.EndOfStream And NoSuffixPresent = False Then
                ' The layer collection is cleared before the tag is checked, so it ends up empty
                ' when this probe finds a different line.
                Settings.LayerNamesAndColorsCol.Clear()
                SettingLine = SettingsReader.ReadLine()
                ' The layer block sits between two "#COLORSANDLAYERS" lines. Each line between
                ' them is "default,custom,R:G:B". For example, "Holes,MyHoles,255:0:0" gives
                ' Default_LayerName "Holes", Custom_LayerName "MyHoles" and R 255, G 0, B 0.
                If SettingLine.StartsWith("#COLORSANDLAYERS") Then

                    SettingLine = SettingsReader.ReadLine()

                    ' The loop stops only on a line exactly equal to the closing tag. If the tag
                    ' is missing, ReadLine returns Nothing at end of stream and the Split on the
                    ' next pass throws.
                    While SettingLine <> "#COLORSANDLAYERS"

                        LayerNameAndColorRec = New SCIMSettings.LayerNameAndColor
                        ' No bounds check: a row with fewer than three comma fields, or a colour
                        ' with fewer than three colon parts, throws IndexOutOfRangeException. Each
                        ' colour part must also fit CByte.
                        Dim StringRec() = SettingLine.Split(CChar(","))
                        LayerNameAndColorRec.Default_LayerName = StringRec(0)
                        LayerNameAndColorRec.Custom_LayerName = StringRec(1)

                        LayerNameAndColorRec.R = CByte(StringRec(2).Split(CChar(":"))(0))
                        LayerNameAndColorRec.G = CByte(StringRec(2).Split(CChar(":"))(1))
                        LayerNameAndColorRec.B = CByte(StringRec(2).Split(CChar(":"))(2))

                        Settings.LayerNamesAndColorsCol.Add(LayerNameAndColorRec)
                        SettingLine = SettingsReader.ReadLine()
                    End While

                Else

                    ' An untagged line here is treated as the appearance value, so its content is
                    ' not lost. The flag is left False, so the next section still probes.
                    Settings.AppearanceRec = EvaluateRead(SettingLine)
                    FirstLineIsMissing = True
                End If
            End If

            If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then

                SettingLine = SettingsReader.ReadLine()

                If SettingLine.StartsWith("#HOLELAYER") Then
                    Settings.HoleLayer = CInt(SettingsReader.ReadLine)
                    ' HoleLayer 1 checks only HoleThruYes, 2 checks only HoleDepthYes, and 3
                    ' checks both. Any other value leaves both checkboxes as they were.
                    Select Case Settings.HoleLayer
                        Case 1
                            HoleThruYes.IsChecked = True
                            HoleDepthYes.IsChecked = False
                        Case 2
                            HoleThruYes.IsChecked = False
                            HoleDepthYes.IsChecked = True
                        Case 3 ' both
                            HoleThruYes.IsChecked = True
                            HoleDepthYes.IsChecked = True
                    End Select
                    NoSuffixPresent = False
                Else
                    ' Without the tag, the defaults are thru-holes on and depth-holes off;
                    ' Settings.HoleLayer itself is not changed.
                    HoleThruYes.IsChecked = True
                    HoleDepthYes.IsChecked = False
                    NoSuffixPresent = True

                End If
            Else
                HoleThruYes.IsChecked = True
                HoleDepthYes.IsChecked = False

            End If


            If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then

                SettingLine = SettingsReader.ReadLine()

                ' This section has two value lines after the tag: names first, then materials.
                If SettingLine.StartsWith("#MULTIBODY") Then
                    Settings.MultiBodyNames = EvaluateRead(SettingsReader.ReadLine)
                    Settings.MultiBodyMaterials = EvaluateRead(SettingsReader.ReadLine)
                    NoSuffixPresent = False
                Else
                    ' As with the layer section, a non-matching line is kept as the appearance
                    ' value. Here the flag is also set, so the part-numbering section below takes
                    ' its default branch.
                    Settings.AppearanceRec = EvaluateRead(SettingLine)
                    FirstLineIsMissing = True

                    Settings.MultiBodyNames = False
                    Settings.MultiBodyMaterials = False

                    NoSuffixPresent = True

                End If
            Else
                Settings.MultiBodyNames = False
                Settings.MultiBodyMaterials = False

            End If

            If SettingsReader.EndOfStream = False And NoSuffixPresent = False Then

                SettingLine = SettingsReader.ReadLine()

                ' Three value lines follow the tag, in order: top-only flag, prefix text, and a
                ' numeric text height read with CDbl.
                If SettingLine.StartsWith("#PARTNUMBERING") Then
                    Settings.PartNumberOnTopOnly = EvaluateRead(SettingsReader.ReadLine)
                    Settings.PartNumberPrefix = SettingsReader.ReadLine
                    Settings.PartNumberTextHeight = CDbl(SettingsReader.ReadLine)
                    NoSuffixPresent = False
                Else
                    Settings.AppearanceRec = EvaluateRead(SettingLine)
                    FirstLineIsMissing = True

                    NoSuffixPresent = True

                    Settings.PartNumberOnTopOnly = False
                    ' When the part-numbering tag is missing, the text height comes from the
                    ' application's registry key under HKEY_CURRENT_USER if a non-empty value is
                    ' there, and that value is then deleted. A later load that also lacks the tag
                    ' gets 1. Note that PartNumberPrefix is not reset in this branch.
                    If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                        Settings.PartNumberTextHeight = CDbl(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", ""))
                        Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                            regKey.DeleteValue("PartNumberTextHeight")
                        End Using
                    Else
                        Settings.PartNumberTextHeight = 1
                    End If

                End If
            Else
                Settings.PartNumberOnTopOnly = False
                Settings.PartNumberPrefix = ""

                'use setting from Registry into Settings file for now
                If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                    ' Same registry lookup as above. Deleting the value after copying it means the
                    ' registry supplies it at most once.
                    Settings.PartNumberTextHeight = CDbl(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", ""))
                    Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                        regKey.DeleteValue("PartNumberTextHeight")
                    End Using
                Else
                    Settings.PartNumberTextHeight = 1
                End If
            End If

            ' The appearance and symbol sections run only if data remains. At end of stream,
            ' SymbolCol, the drawing options, the texture, nest and side-detection settings all
            ' keep their previous values.
            If SettingsReader.EndOfStream = False Then
                If FirstLineIsMissing = False Then
                    ' If an earlier tag probe already consumed the appearance line, it is reused
                    ' from SettingLine; reading again here would take the first symbol line
                    ' instead.
                    Settings.AppearanceRec = EvaluateRead(SettingsReader.ReadLine)
                Else
                    Settings.AppearanceRec = EvaluateRead(SettingLine)

                End If

                ' SymbolCol is rebuilt in a fixed order: TOP, X-AXIS, EDGEBAND1 to 4, then
                ' ROUNDBAND1 to 4. Every branch adds exactly one record per slot, so the
                ' collection always holds ten entries afterwards.
                Settings.SymbolCol.Clear()
                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine()
                    ' Symbol tags are compared after ToUpper, so "#top" also matches. The earlier
                    ' section tags are case-sensitive.
                    If SettingLine.ToUpper.StartsWith("#TOP") Then
                        SymbolRec.Type = "TOP"
                        SymbolRec.Appearance = "Top"
                        ' TOP takes only its description from the file; its type, appearance and
                        ' offset are fixed.
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = 0
                    Else
                        SymbolRec.Type = "TOP"
                        SymbolRec.Appearance = "Top"
                        SymbolRec.Description = "Top"
                        SymbolRec.Offset = 0

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol()
                    SymbolRec.Type = "TOP"
                    SymbolRec.Appearance = "Top"
                    SymbolRec.Description = "Top"
                    SymbolRec.Offset = 0

                End If

                Settings.SymbolCol.Add(SymbolRec)


                ' These two lines are discarded whether or not the #TOP tag matched, so the
                ' position in the file advances by two lines either way.
                SettingsReader.ReadLine() ' Appearance

                SettingsReader.ReadLine() ' "Symbol"

                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    ' X-AXIS follows the same layout as TOP: a tag, one description line, then two
                    ' discarded lines after the record is added.
                    If SettingLine.ToUpper.StartsWith("#X-AXIS") Then
                        SymbolRec.Type = "X-AXIS"
                        SymbolRec.Appearance = "X-Axis"
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = 0

                    Else
                        SymbolRec.Type = "X-AXIS"
                        SymbolRec.Appearance = "X-Axis"
                        SymbolRec.Description = "X-Axis"
                        SymbolRec.Offset = 0

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol()
                    SymbolRec.Type = "X-AXIS"
                    SymbolRec.Appearance = "X-Axis"
                    SymbolRec.Description = "X-Axis"
                    SymbolRec.Offset = 0

                End If

                Settings.SymbolCol.Add(SymbolRec)

                SettingsReader.ReadLine() ' Appearance

                SettingsReader.ReadLine() ' "Symbol"

                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    ' Edge-band records take four lines: the tag, the appearance, the description,
                    ' and a numeric offset read with CDbl.
                    If SettingLine.ToUpper.StartsWith("#EDGEBAND1") Then
                        SymbolRec.Type = "EDGEBAND1"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "EDGEBAND1"
                        SymbolRec.Appearance = "Edgeband1"
                        SymbolRec.Description = "Edgeband1"
                        ' The default offset for every band record is -0.03, used when the tag is
                        ' missing or the stream has ended.
                        SymbolRec.Offset = -0.03
                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "EDGEBAND1"
                    SymbolRec.Appearance = "Edgeband1"
                    SymbolRec.Description = "Edgeband1"
                    SymbolRec.Offset = -0.03
                End If
                Settings.SymbolCol.Add(SymbolRec)

                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    ' When a band tag does not match, the line read is consumed and the defaults
                    ' are used. Later band probes then read from the next line, so one missing
                    ' band does not stop the others.
                    If SettingLine.ToUpper.StartsWith("#EDGEBAND2") Then
                        SymbolRec.Type = "EDGEBAND2"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "EDGEBAND2"
                        SymbolRec.Appearance = "Edgeband2"
                        SymbolRec.Description = "Edgeband2"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "EDGEBAND2"
                    SymbolRec.Appearance = "Edgeband2"
                    SymbolRec.Description = "Edgeband2"
                    SymbolRec.Offset = -0.03

                End If
                Settings.SymbolCol.Add(SymbolRec)



                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    If SettingLine.ToUpper.StartsWith("#EDGEBAND3") Then
                        SymbolRec.Type = "EDGEBAND3"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "EDGEBAND3"
                        SymbolRec.Appearance = "Edgeband3"
                        SymbolRec.Description = "Edgeband3"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "EDGEBAND3"
                    SymbolRec.Appearance = "Edgeband3"
                    SymbolRec.Description = "Edgeband3"
                    SymbolRec.Offset = -0.03

                End If
                Settings.SymbolCol.Add(SymbolRec)


                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    If SettingLine.ToUpper.StartsWith("#EDGEBAND4") Then
                        SymbolRec.Type = "EDGEBAND4"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "EDGEBAND4"
                        SymbolRec.Appearance = "Edgeband4"
                        SymbolRec.Description = "Edgeband4"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "EDGEBAND4"
                    SymbolRec.Appearance = "Edgeband4"
                    SymbolRec.Description = "Edgeband4"
                    SymbolRec.Offset = -0.03

                End If
                Settings.SymbolCol.Add(SymbolRec)

                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    ' Round-band records use the same four-line layout and the same -0.03 default
                    ' as the edge bands.
                    If SettingLine.ToUpper.StartsWith("#ROUNDBAND1") Then
                        SymbolRec.Type = "ROUNDBAND1"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "ROUNDBAND1"
                        SymbolRec.Appearance = "Roundband1"
                        SymbolRec.Description = "Roundband1"
                        SymbolRec.Offset = -0.03
                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "ROUNDBAND1"
                    SymbolRec.Appearance = "Roundband1"
                    SymbolRec.Description = "Roundband1"
                    SymbolRec.Offset = -0.03
                End If
                Settings.SymbolCol.Add(SymbolRec)

                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    If SettingLine.ToUpper.StartsWith("#ROUNDBAND2") Then
                        SymbolRec.Type = "ROUNDBAND2"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "ROUNDBAND2"
                        SymbolRec.Appearance = "Roundband2"
                        SymbolRec.Description = "Roundband2"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "ROUNDBAND2"
                    SymbolRec.Appearance = "Roundband2"
                    SymbolRec.Description = "Roundband2"
                    SymbolRec.Offset = -0.03

                End If

                Settings.SymbolCol.Add(SymbolRec)


                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    If SettingLine.ToUpper.StartsWith("#ROUNDBAND3") Then
                        SymbolRec.Type = "ROUNDBAND3"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "ROUNDBAND3"
                        SymbolRec.Appearance = "Roundband3"
                        SymbolRec.Description = "Roundband3"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol
                    SymbolRec.Type = "ROUNDBAND3"
                    SymbolRec.Appearance = "Roundband3"
                    SymbolRec.Description = "Roundband3"
                    SymbolRec.Offset = -0.03

                End If
                Settings.SymbolCol.Add(SymbolRec)


                If SettingsReader.EndOfStream = False Then
                    SymbolRec = New SCIMSettings.Symbol()
                    SettingLine = SettingsReader.ReadLine
                    ' The last band slot; after it the collection holds its ten entries.
                    If SettingLine.ToUpper.StartsWith("#ROUNDBAND4") Then
                        SymbolRec.Type = "ROUNDBAND4"
                        SymbolRec.Appearance = SettingsReader.ReadLine
                        SymbolRec.Description = SettingsReader.ReadLine
                        SymbolRec.Offset = CDbl(SettingsReader.ReadLine)
                    Else
                        SymbolRec.Type = "ROUNDBAND4"
                        SymbolRec.Appearance = "Roundband4"
                        SymbolRec.Description = "Roundband4"
                        SymbolRec.Offset = -0.03

                    End If
                Else
                    SymbolRec = New SCIMSettings.Symbol

                    SymbolRec.Type = "ROUNDBAND4"
                    SymbolRec.Appearance = "Roundband4"
                    SymbolRec.Description = "Roundband4"
                    SymbolRec.Offset = -0.03

                End If
                Settings.SymbolCol.Add(SymbolRec)

                If SettingsReader.EndOfStream = False Then

                    SettingLine = SettingsReader.ReadLine()

                    ' Drawing options take five value lines after the tag: the display flag, a
                    ' numeric text height, then style, location and alignment as raw strings.
                    If SettingLine.ToUpper.StartsWith("#DRAWINGOPTIONS") Then

                        Settings.DisplayText = EvaluateRead(SettingsReader.ReadLine)

                        Settings.TextHeight = CDbl(SettingsReader.ReadLine)
                        Settings.TextStyle = SettingsReader.ReadLine
                        Settings.TextLocation = SettingsReader.ReadLine
                        Settings.TextAlignment = SettingsReader.ReadLine
                    Else
                        ' Defaults when the tag is absent: text shown, height 1.0, style
                        ' "Standard", location "Inside", alignment "Align".
                        Settings.DisplayText = True

                        Settings.TextHeight = 1.0
                        Settings.TextStyle = "Standard"
                        Settings.TextLocation = "Inside"
                        Settings.TextAlignment = "Align"
                    End If
                Else
                    Settings.DisplayText = True

                    Settings.TextHeight = 1.0
                    Settings.TextStyle = "Standard"
                    Settings.TextLocation = "Inside"
                    Settings.TextAlignment = "Align"
                End If

                If SettingsReader.EndOfStream = False Then

                    SettingLine = SettingsReader.ReadLine()

                    ' Unlike the earlier tagged sections, these last three probes ignore
                    ' NoSuffixPresent; each one reads a line whenever the stream has data.
                    If SettingLine.ToUpper.StartsWith("#TEXTUREOPTION") Then

                        Settings.TextureOption = EvaluateRead(SettingsReader.ReadLine)

                    Else
                        Settings.TextureOption = False
                    End If
                Else
                    Settings.TextureOption = False
                End If

                If SettingsReader.EndOfStream = False Then

                    SettingLine = SettingsReader.ReadLine()

                    ' Two value lines: the nest flag, then the layer name stored as read. The
                    ' default layer name is "Outside_Nest".
                    If SettingLine.ToUpper.StartsWith("#EXTENDEDNESTOPTION") Then

                        Settings.ExtendedNestOption = EvaluateRead(SettingsReader.ReadLine)
                        Settings.ExtendedNestLayer = SettingsReader.ReadLine

                    Else
                        Settings.ExtendedNestOption = False
                        Settings.ExtendedNestLayer = "Outside_Nest"
                    End If
                Else
                    Settings.ExtendedNestOption = False
                    Settings.ExtendedNestLayer = "Outside_Nest"
                End If

                If SettingsReader.EndOfStream = False Then

                    SettingLine = SettingsReader.ReadLine()

                    ' Side detection is the last section read. Any lines after it are left unread.
                    If SettingLine.ToUpper.StartsWith("#SIDEDETECTION") Then

                        Settings.SideDetection = EvaluateRead(SettingsReader.ReadLine)

                    Else
                        Settings.SideDetection = False

                    End If
                Else
                    Settings.SideDetection = False
                End If

                SettingsReader.Close()
                SettingsReader.Dispose()

            End If ' not end of stream...

            ' These calls run on every load, including when the appearance section was skipped, so
            ' they see whatever SymbolCol holds at this point.
            ComboBoxSymbol()

            ' Edgeband1 is selected after the symbol combo is set up, whatever was loaded.
            ComboBoxSymbolName.SelectedItem = ComboEdgeband1

            ComboBoxMinMax()

            ' The cutout min/max combo is reset to its first item on every load.
            cbCutoutMinMax.SelectedIndex = 0

        End Using


    End Sub


End Class
End Namespace
