' Loads a line-based settings file into the main window's controls and shared arrays, and copes
' with files written in earlier layouts. A block of values at fixed positions is read first. After
' it, each optional section starts with a '#' header line; a match decides whether the following
' values are read or a default is used. The OldVersion flag is set when an expected header is
' missing, and it makes most later sections take their defaults without reading; the file's total
' line count gates several sections as well. Values are held as strings until reading ends, then
' turned into check box states and combo box selections, and ComboBoxSymbol and ComboBoxMinMax run
' once the Symbols and CutoutMinMax arrays are filled.
Imports Microsoft.Win32
Imports InfragisticsWPF4.Editors
Imports InfragisticsWPF4.Controls.Interactions
Imports System.Windows.Threading
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.VisualBasic
Imports System.IO


Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' FileName must name a readable text file. It is opened twice: once to count its lines and
    ''' once to stream them in order. Exceptions from File, StreamReader, CDbl or CInt are not
    ''' caught here and reach the caller.
    ''' </summary>
    Sub ReadSettingsOld(ByVal FileName As String)



        ' Most of these hold raw Yes/No strings from the file, which become control states only
        ' after reading ends. OldVersion records that the last optional header tried was missing,
        ' and Contents holds each candidate header line. LayerRGBCollection is an untyped
        ' Collection that buffers layer entries until the colour section is closed.
        Dim Contents As String = "",
            TempArray As String(),
            OldVersion As Boolean = False,
            LineCount As Integer,
            SCIMColorNameLayer As New LayerNameAndColorStruc,
            LayerRGBCollection As New Collection,
            DadoReconst As String,
            RabbetReconst As String,
            ToeKickDraw As String,
            AllGeometry As String,
            DoDrawBacksideCuttingTools As String,
            DoCutListPartNumbers As String,
            DoPanelization As String,
            DoPartRecognition As String,
            ExportGeo As String,
            PersistInAutoCAD As String,
            ShowTextAfterExport As String,
            SeparateBackCSV As String,
            MakeThumbNail As String,
            DoUpdate As String,
            ExportType As String,
            BSSuffix As String,
            BSSeparate As String,
            DoColor As String,
            DoWidth As String

        ' The total line count gates several optional sections below. A section guarded by
        ' 'LineCount >= n' is read only when the file has at least n lines. For example, a 94-line
        ' file passes the gate of 93 and reads the update flag, but fails the gate of 95 and gets
        ' No for the outside option without touching the stream.
        LineCount = File.ReadAllLines(FileName).Length

        ' Defaults for settings whose sections come late in the file. They survive only when no
        ' later branch assigns them. If the stream ends before the trailing block, DoDescription
        ' stays No here, whereas a trailing block that lacks its drawing-options header sets Yes
        ' instead.
        Dim DoARect As String = "No"
        Dim TextStyle As String = "Standard"
        Dim TextLocation As String = "Inside"
        Dim TextAlignment As String = "Align"
        Dim DoDescription As String = "No"
        Dim DoTextureOption As String = "No"
        Dim DoExtendedNestDetails As String = "No"
        Dim DoSideDetection As String = "No"
        Dim ReadIncludeOutside As String = "No"
        Dim ReadAddPocketGeo As String = "No"
        Dim SuppressSolid As String = "No"
        Dim ShiftOutsideToZero As String = "No"
        Dim CutoutWidth As String = "No"
        Dim OutsideClosedShape As String = "No"
        Dim OutsideOpenShape As String = "No"
        Dim OutsideSplitOpenShape As String = "No"
        ' Read as an integer from the #HOLELAYER section. The values 1, 2 and 3 map onto the two
        ' hole check boxes; any other number leaves them as they were.
        Dim HoleLayerOption As Integer = 0
        Dim MBNames As String = "No"
        Dim MBMaterials As String = "No"
        Dim LegacyCSV As String = "No"
        Dim PartNumberTopFaceOnly As String = "No"

        ' The Using block disposes this reader when the method leaves it, including when a
        ' conversion below throws partway through the file.
        Dim reader As StreamReader = New StreamReader(FileName)

        Using (reader)


            ' The first line is skipped. From here to the show-results flag each value sits at a
            ' fixed position, so one missing or extra line shifts every later value into the wrong
            ' setting.
            reader.ReadLine()
            txtCubeLimit.Text = reader.ReadLine()
            txtMaxThickness.Text = reader.ReadLine()
            txtMinThickness.Text = reader.ReadLine()
            txtMaxDiameterHole.Text = reader.ReadLine()
            DadoReconst = reader.ReadLine()
            txtMaxWidthDado.Text = reader.ReadLine()
            txtExtDistofDado.Text = reader.ReadLine()
            RabbetReconst = reader.ReadLine()
            txtMaxWidthRabbet.Text = reader.ReadLine()
            txtExtDistofRabbet.Text = reader.ReadLine()
            txtMaxWidthSlot.Text = reader.ReadLine()
            txtExtDistofSlot.Text = reader.ReadLine()
            txtExtofCutout.Text = reader.ReadLine()
            ToeKickDraw = reader.ReadLine()
            AllGeometry = reader.ReadLine()
            txtLayflatSpacing.Text = reader.ReadLine()
            DoDrawBacksideCuttingTools = reader.ReadLine()
            txtHatchColor.Text = reader.ReadLine()
            txtIgnoreColor.Text = reader.ReadLine()
            ' Unlike its neighbours, this value is not shown as stored. The string is converted to
            ' Double for the division, so a line of 5.08 is displayed as 2, and non-numeric text
            ' throws here.
            txtHatchTransparency.Text = reader.ReadLine() / 2.54
            DoCutListPartNumbers = reader.ReadLine()
            DoPanelization = reader.ReadLine()
            txtDimForInch.Text = reader.ReadLine()
            txtDimForMetric.Text = reader.ReadLine()
            DoPartRecognition = reader.ReadLine()
            txtRowsPerPage.Text = reader.ReadLine()
            ExportGeo = reader.ReadLine()
            PersistInAutoCAD = reader.ReadLine()
            ShowTextAfterExport = reader.ReadLine()
            ' Files shorter than 93 lines are treated as lacking the update line and get No
            ' without a read.
            If LineCount >= 93 Then
                DoUpdate = reader.ReadLine()
            Else
                DoUpdate = ("No")
            End If

            ' From here each optional section begins with a '#' header line. When the header
            ' matches, the value on the next line is read. When it does not, the line just read is
            ' discarded, the default is used and OldVersion is set. These first three sections
            ' ignore OldVersion, so each still reads a line, and a later match resets the flag to
            ' False.
            If Not reader.EndOfStream Then
                Contents = reader.ReadLine

                If Contents.StartsWith("#BSSUFFIX") Then
                    txtBacksideSuffix.Text = reader.ReadLine()

                    OldVersion = False
                Else
                    txtBacksideSuffix.Text = "_BS"
                    OldVersion = True
                End If
            Else
                txtBacksideSuffix.Text = "_BS"
            End If

            If Not reader.EndOfStream Then
                Contents = reader.ReadLine

                If Contents.StartsWith("#BSSEPARATE") Then
                    SeparateBackCSV = reader.ReadLine()

                    OldVersion = False
                Else
                    SeparateBackCSV = "No"
                    OldVersion = True
                End If
            Else
                SeparateBackCSV = "No"
            End If

            If Not reader.EndOfStream Then
                Contents = reader.ReadLine

                ' The raw text is kept here and mapped to the file-type combo box only at the end.
                If Contents.StartsWith("#EXPORTTYPE") Then
                    ExportType = reader.ReadLine()

                    OldVersion = False
                Else
                    ExportType = "DWG"
                    OldVersion = True
                End If
            Else
                ExportType = "DWG"
            End If

            ' From this section on, the guard also requires Not OldVersion. Once a header is
            ' missing, every following guarded section takes its default without consuming lines.
            ' The end-of-stream branch assigns the default but leaves OldVersion unchanged.
            If Not reader.EndOfStream And Not OldVersion Then
                Contents = reader.ReadLine

                If Contents.StartsWith("#THUMBNAIL") Then
                    MakeThumbNail = reader.ReadLine()

                    OldVersion = False
                Else
                    MakeThumbNail = "No"
                    OldVersion = True
                End If
            Else
                MakeThumbNail = "No"
            End If
            ' Both gates apply here. The section is skipped for files under 95 lines even when the
            ' stream still has data, and the default No is used.
            If LineCount >= 95 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#OUTSIDE") Then
                        ReadIncludeOutside = reader.ReadLine()

                        OldVersion = False
                    Else
                        ReadIncludeOutside = "No"
                        OldVersion = True
                    End If
                Else
                    ReadIncludeOutside = "No"
                End If
            Else
                ReadIncludeOutside = "No"
            End If
            If LineCount >= 97 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#XDIRECTION") Then
                        Dim ReadDirection As Double
                        ' The direction is parsed with CDbl, so the line must be numeric. 0, 90,
                        ' 180 and 270 select the matching axis item. Any other number, for example
                        ' 45, matches no branch and leaves the current combo box selection
                        ' unchanged.
                        ReadDirection = CDbl(reader.ReadLine)
                        If ReadDirection = 0 Then
                            ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                        ElseIf ReadDirection = 90 Then
                            ComboBoxXSymbolDirection.SelectedItem = ComboYPos
                        ElseIf ReadDirection = 180 Then
                            ComboBoxXSymbolDirection.SelectedItem = ComboXNeg
                        ElseIf ReadDirection = 270 Then
                            ComboBoxXSymbolDirection.SelectedItem = ComboYNeg
                        End If
                        OldVersion = False
                    Else
                        ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                        OldVersion = True
                    End If
                Else
                    ComboBoxXSymbolDirection.SelectedItem = ComboXPos
                End If
            Else
                ComboBoxXSymbolDirection.SelectedItem = ComboXPos
            End If
            If LineCount >= 99 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#EXTRAPOCKETGEO") Then
                        ReadAddPocketGeo = reader.ReadLine()

                        OldVersion = False
                    Else
                        ReadAddPocketGeo = "No"
                        OldVersion = True
                    End If
                Else
                    ReadAddPocketGeo = "No"
                End If
            Else
                ReadAddPocketGeo = "No"
            End If
            If LineCount >= 101 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#LEGACYCSV") Then
                        LegacyCSV = reader.ReadLine()

                        OldVersion = False
                    Else
                        LegacyCSV = "No"
                        OldVersion = True
                    End If
                Else
                    LegacyCSV = "No"
                End If
            Else
                LegacyCSV = "No"
            End If

            If LineCount >= 103 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    ' The folder text is taken verbatim; every fallback leaves the box empty.
                    If Contents.StartsWith("#EXPORTFOLDER") Then
                        txtExportFolder.Text = reader.ReadLine()

                        OldVersion = False
                    Else
                        txtExportFolder.Text = ""

                        OldVersion = True
                    End If
                Else
                    txtExportFolder.Text = ""

                End If
            Else
                txtExportFolder.Text = ""

            End If
            ' Files of 107 lines or more carry two consecutive sections here. The second is tried
            ' only if the first header matched, because a miss in the first sets OldVersion.
            If LineCount >= 107 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#SUPPRESSSOLID") Then
                        SuppressSolid = reader.ReadLine()

                        OldVersion = False
                    Else
                        SuppressSolid = "No"

                        OldVersion = True
                    End If
                Else
                    SuppressSolid = "No"

                End If
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#SHIFTOUTSIDEGEOMETRY") Then
                        ShiftOutsideToZero = reader.ReadLine()

                        OldVersion = False
                    Else
                        ShiftOutsideToZero = "No"

                        OldVersion = True
                    End If
                Else
                    ShiftOutsideToZero = "No"

                End If
            Else
                SuppressSolid = "No"
                ShiftOutsideToZero = "No"
            End If
            If LineCount >= 111 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#CUTOUTWIDTH") Then
                        CutoutWidth = reader.ReadLine()

                        OldVersion = False
                    Else
                        CutoutWidth = "No"

                        OldVersion = True
                    End If
                Else
                    CutoutWidth = "No"

                End If
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#MINRADIUS") Then
                        ' The minimum value goes straight into the shared CutoutMinMax array at
                        ' row 1, column 1, as text. The text 0.0000 is used instead when the
                        ' header is missing, the stream has ended, or the file has fewer than 111
                        ' lines.
                        CutoutMinMax(1, 1) = reader.ReadLine()

                        OldVersion = False
                    Else
                        CutoutMinMax(1, 1) = "0.0000"

                        OldVersion = True
                    End If
                Else
                    CutoutMinMax(1, 1) = "0.0000"

                End If
            Else
                CutoutWidth = "No"
                CutoutMinMax(1, 1) = "0.0000"
            End If
            ' Three outside-shape sections, read only for files of at least 117 lines. Each is
            ' read only if the previous header matched.
            If LineCount >= 117 Then
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#OUTSIDECLOSEDSHAPE") Then
                        OutsideClosedShape = reader.ReadLine()

                        OldVersion = False
                    Else
                        OutsideClosedShape = "No"

                        OldVersion = True
                    End If
                Else
                    OutsideClosedShape = "No"

                End If
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#OUTSIDEOPENSHAPE") Then
                        OutsideOpenShape = reader.ReadLine()

                        OldVersion = False
                    Else
                        OutsideOpenShape = "No"

                        OldVersion = True
                    End If
                Else
                    OutsideOpenShape = "No"

                End If
                If Not reader.EndOfStream And Not OldVersion Then
                    Contents = reader.ReadLine

                    If Contents.StartsWith("#OUTSIDESPLITOPENSHAPE") Then
                        OutsideSplitOpenShape = reader.ReadLine()

                        OldVersion = False
                    Else
                        OutsideSplitOpenShape = "No"

                        OldVersion = True
                    End If
                Else
                    OutsideSplitOpenShape = "No"

                End If
            Else
                OutsideSplitOpenShape = "No"
                OutsideClosedShape = "No"
                OutsideOpenShape = "No"
            End If


            ' ARectRead is set when a line read as a possible header turned out to be the ARect value.
            ' The trailing block then does not read that value a second time.
            Dim ARectRead As Boolean = False
            ' Older files have the ARect value here instead of the colour section header. A
            ' non-matching line is therefore kept as DoARect rather than discarded. This branch
            ' does not set OldVersion, so the hole-layer section is still tried on the next line.
            If Not reader.EndOfStream And Not OldVersion Then
                Contents = reader.ReadLine

                If Contents.StartsWith("#COLORSANDLAYERS") Then

                    Contents = reader.ReadLine()
                    ' The section is closed by the same marker line that opened it, and entries
                    ' are read until a line equal to it appears. Each entry has the form name,user
                    ' name,R:G:B, so 'Hinge,MyHinge,255:0:128' yields layer Hinge, user layer
                    ' MyHinge and RGB 255, 0, 128. If the file ends before the closing marker,
                    ' ReadLine returns Nothing and Split throws.
                    Do Until Contents = "#COLORSANDLAYERS"

                        TempArray = Contents.Split(CChar(","))
                        SCIMColorNameLayer.SCIM_LayerName = TempArray(0)

                        SCIMColorNameLayer.USER_LayerName = TempArray(1)

                        ' A fresh array is created for each entry, so each buffered entry keeps
                        ' its own colour values. CInt throws if a component is not numeric, and a
                        ' colour with fewer than three parts raises an index error.
                        Dim newRGB(2) As Integer
                        newRGB(0) = CInt(TempArray(2).Split(CChar(":"))(0))
                        newRGB(1) = CInt(TempArray(2).Split(CChar(":"))(1))
                        newRGB(2) = CInt(TempArray(2).Split(CChar(":"))(2))
                        SCIMColorNameLayer.User_RGB = newRGB
                        LayerRGBCollection.Add(SCIMColorNameLayer)
                        Contents = reader.ReadLine()

                    Loop
                    ' The collected entries are applied to the layer boxes and colour buttons, as
                    ' LinkSettings applies a settings object's list.
                    Dim LayerColors As New System.Collections.ObjectModel.ObservableCollection(Of LayerNameAndColor)
                    ' Each buffered entry is copied field by field into a LayerNameAndColor, with
                    ' its colour array split into R, G and B.
                    For Each Entry As LayerNameAndColorStruc In LayerRGBCollection
                        LayerColors.Add(New LayerNameAndColor With {.Default_LayerName = Entry.SCIM_LayerName, .Custom_LayerName = Entry.USER_LayerName, .R = Entry.User_RGB(0), .G = Entry.User_RGB(1), .B = Entry.User_RGB(2)})
                    Next
                    Set_Colors_Layers(True, LayerColors)
                Else
                    Set_Colors_Layers(False, Nothing)
                    DoARect = Contents
                    ARectRead = True
                End If
            End If
            If Not reader.EndOfStream And Not OldVersion Then
                Contents = reader.ReadLine

                ' The value 1 checks only the through-hole box, 2 only the depth box, and 3 both.
                ' Other numbers match no case and leave both boxes as they were.
                If Contents.StartsWith("#HOLELAYER") Then
                    HoleLayerOption = CInt(reader.ReadLine())
                    Select Case HoleLayerOption
                        Case 1
                            HoleThruYes.IsChecked = True
                            HoleDepthYes.IsChecked = False
                        Case 2
                            HoleThruYes.IsChecked = False
                            HoleDepthYes.IsChecked = True
                        Case 3
                            HoleThruYes.IsChecked = True
                            HoleDepthYes.IsChecked = True
                    End Select
                    OldVersion = False
                Else
                    ' A non-matching line is taken as the ARect value only if the colour section
                    ' did not already supply one. Either way the hole boxes fall back to
                    ' through-hole only.
                    If Not ARectRead Then
                        DoARect = Contents
                        ARectRead = True
                    End If
                    HoleThruYes.IsChecked = True
                    HoleDepthYes.IsChecked = False
                    OldVersion = True
                End If
            Else
                HoleThruYes.IsChecked = True
                HoleDepthYes.IsChecked = False
            End If


            If Not reader.EndOfStream And Not OldVersion Then
                Contents = reader.ReadLine

                ' The header is followed by two lines: names, then materials. A non-header line
                ' found here is stored as DoARect.
                If Contents.StartsWith("#MULTIBODY") Then
                    MBNames = reader.ReadLine()
                    MBMaterials = reader.ReadLine()
                    OldVersion = False
                Else
                    DoARect = Contents
                    ARectRead = True
                    MBNames = "No"
                    MBMaterials = "No"
                    OldVersion = True
                End If
            Else
                MBNames = "No"
                MBMaterials = "No"
            End If


            If Not reader.EndOfStream And Not OldVersion Then
                Contents = reader.ReadLine

                ' The header is followed by three lines in order: the top-face-only flag, the
                ' prefix and the text height.
                If Contents.StartsWith("#PARTNUMBERING") Then
                    PartNumberTopFaceOnly = reader.ReadLine
                    txtPartNumberPrefix.Text = reader.ReadLine
                    txtPartNumberHeight.Text = reader.ReadLine
                    OldVersion = False
                Else
                    DoARect = Contents
                    ARectRead = True
                    OldVersion = True
                    PartNumberTopFaceOnly = "No"

                    ' Without the section, the height comes from a PartNumberTextHeight value
                    ' under the application's registry key for the current user. When that value
                    ' is non-empty it is copied and then deleted, so the registry supplies it at
                    ' most once. Later loads of files without the section get 1.
                    If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                        txtPartNumberHeight.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "")
                        ' The key is opened writable (second argument True) because DeleteValue
                        ' needs write access, and Using releases the key handle.
                        Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                            regKey.DeleteValue("PartNumberTextHeight")
                        End Using
                    Else
                        txtPartNumberHeight.Text = 1
                    End If

                    txtPartNumberPrefix.Text = ""
                End If

            Else
                ' The same registry fallback applies when the stream has already ended, with the
                ' prefix cleared.
                PartNumberTopFaceOnly = "No"
                txtPartNumberPrefix.Text = ""
                If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "") <> "" Then
                    txtPartNumberHeight.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "PartNumberTextHeight", "")
                    Using regKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
                        regKey.DeleteValue("PartNumberTextHeight")
                    End Using
                Else
                    txtPartNumberHeight.Text = 1
                End If
            End If

            ' The trailing block runs whenever data remains, regardless of OldVersion and the line
            ' count. Its headers are compared after ToUpper, so case does not matter here, unlike
            ' the case-sensitive checks above. If the stream is already empty, none of its
            ' controls or Symbols rows are assigned and they keep their earlier values.
            If Not reader.EndOfStream Then
                ' The ARect value is read here only when no earlier section consumed a misplaced
                ' line as ARect, so it is never read twice.
                If Not ARectRead Then DoARect = reader.ReadLine
                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine

                    If Contents.ToUpper.StartsWith("#TOP") Then
                        txtTopSymbol.Text = reader.ReadLine
                    Else
                        txtTopSymbol.Text = "No"
                    End If
                Else
                    txtTopSymbol.Text = "No"
                End If

                ' These two lines, and the colour and width lines further down, have no header and
                ' are read unconditionally. They must be present for the following headers to line
                ' up.
                BSSuffix = reader.ReadLine
                BSSeparate = reader.ReadLine
                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#X-AXIS") Then
                        txtX_AxisSymbol.Text = reader.ReadLine
                    Else
                        txtX_AxisSymbol.Text = "No"
                    End If
                Else
                    txtX_AxisSymbol.Text = "No"
                End If

                DoColor = reader.ReadLine
                DoWidth = reader.ReadLine


                ' Symbols rows 0 to 3 hold the four edge-band entries and rows 4 to 7 the four
                ' round-band entries, three strings each. A missing header sets the first two
                ' columns to the row's label and the third to -0.03; row 2, for example, becomes
                ' Edgeband3, Edgeband3, -0.03. In this block a miss affects only its own section,
                ' and the next section still tests the next line.
                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#EDGEBAND1") Then
                        Symbols(0, 0) = reader.ReadLine
                        Symbols(0, 1) = reader.ReadLine
                        Symbols(0, 2) = reader.ReadLine
                    Else
                        Symbols(0, 0) = "Edgeband1"
                        Symbols(0, 1) = "Edgeband1"
                        Symbols(0, 2) = "-0.03"
                    End If
                Else
                    Symbols(0, 0) = "Edgeband1"
                    Symbols(0, 1) = "Edgeband1"
                    Symbols(0, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#EDGEBAND2") Then
                        Symbols(1, 0) = reader.ReadLine
                        Symbols(1, 1) = reader.ReadLine
                        Symbols(1, 2) = reader.ReadLine
                    Else
                        Symbols(1, 0) = "Edgeband2"
                        Symbols(1, 1) = "Edgeband2"
                        Symbols(1, 2) = "-0.03"
                    End If
                Else
                    Symbols(1, 0) = "Edgeband2"
                    Symbols(1, 1) = "Edgeband2"
                    Symbols(1, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#EDGEBAND3") Then
                        Symbols(2, 0) = reader.ReadLine
                        Symbols(2, 1) = reader.ReadLine
                        Symbols(2, 2) = reader.ReadLine
                    Else
                        Symbols(2, 0) = "Edgeband3"
                        Symbols(2, 1) = "Edgeband3"
                        Symbols(2, 2) = "-0.03"
                    End If
                Else
                    Symbols(2, 0) = "Edgeband3"
                    Symbols(2, 1) = "Edgeband3"
                    Symbols(2, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#EDGEBAND4") Then
                        Symbols(3, 0) = reader.ReadLine
                        Symbols(3, 1) = reader.ReadLine
                        Symbols(3, 2) = reader.ReadLine
                    Else
                        Symbols(3, 0) = "Edgeband4"
                        Symbols(3, 1) = "Edgeband4"
                        Symbols(3, 2) = "-0.03"
                    End If
                Else
                    Symbols(3, 0) = "Edgeband4"
                    Symbols(3, 1) = "Edgeband4"
                    Symbols(3, 2) = "-0.03"
                End If

                ' The round-band sections fill rows 4 to 7 the same way, with Roundband labels as
                ' the defaults.
                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#ROUNDBAND1") Then
                        Symbols(4, 0) = reader.ReadLine
                        Symbols(4, 1) = reader.ReadLine
                        Symbols(4, 2) = reader.ReadLine
                    Else
                        Symbols(4, 0) = "Roundband1"
                        Symbols(4, 1) = "Roundband1"
                        Symbols(4, 2) = "-0.03"
                    End If
                Else
                    Symbols(4, 0) = "Roundband1"
                    Symbols(4, 1) = "Roundband1"
                    Symbols(4, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#ROUNDBAND2") Then
                        Symbols(5, 0) = reader.ReadLine
                        Symbols(5, 1) = reader.ReadLine
                        Symbols(5, 2) = reader.ReadLine
                    Else
                        Symbols(5, 0) = "Roundband2"
                        Symbols(5, 1) = "Roundband2"
                        Symbols(5, 2) = "-0.03"
                    End If
                Else
                    Symbols(5, 0) = "Roundband2"
                    Symbols(5, 1) = "Roundband2"
                    Symbols(5, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#ROUNDBAND3") Then
                        Symbols(6, 0) = reader.ReadLine
                        Symbols(6, 1) = reader.ReadLine
                        Symbols(6, 2) = reader.ReadLine
                    Else
                        Symbols(6, 0) = "Roundband3"
                        Symbols(6, 1) = "Roundband3"
                        Symbols(6, 2) = "-0.03"
                    End If
                Else
                    Symbols(6, 0) = "Roundband3"
                    Symbols(6, 1) = "Roundband3"
                    Symbols(6, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#ROUNDBAND4") Then
                        Symbols(7, 0) = reader.ReadLine
                        Symbols(7, 1) = reader.ReadLine
                        Symbols(7, 2) = reader.ReadLine
                    Else
                        Symbols(7, 0) = "Roundband4"
                        Symbols(7, 1) = "Roundband4"
                        Symbols(7, 2) = "-0.03"
                    End If
                Else
                    Symbols(7, 0) = "Roundband4"
                    Symbols(7, 1) = "Roundband4"
                    Symbols(7, 2) = "-0.03"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    ' Five lines follow the header in order: description flag, text height, style,
                    ' location and alignment. Without the header the description defaults to Yes
                    ' and the height to 1.0.
                    If Contents.ToUpper.StartsWith("#DRAWINGOPTIONS") Then
                        DoDescription = reader.ReadLine
                        txtTextHeight.Text = reader.ReadLine
                        TextStyle = reader.ReadLine
                        TextLocation = reader.ReadLine
                        TextAlignment = reader.ReadLine
                    Else
                        DoDescription = "Yes"
                        txtTextHeight.Text = "1.0"
                        TextStyle = "Standard"
                        TextLocation = "Inside"
                        TextAlignment = "Align"
                    End If
                Else
                    DoDescription = "Yes"
                    txtTextHeight.Text = "1.0"
                    TextStyle = "Standard"
                    TextLocation = "Inside"
                    TextAlignment = "Align"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#TEXTUREOPTION") Then
                        DoTextureOption = reader.ReadLine
                    Else
                        DoTextureOption = "No"
                    End If
                Else
                    DoTextureOption = "No"
                End If


                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    ' This section has a flag and a layer name; the fallback layer name is
                    ' Outside_Nest.
                    If Contents.ToUpper.StartsWith("#EXTENDEDNESTOPTION") Then
                        DoExtendedNestDetails = reader.ReadLine
                        txtExtendedNestLayer.Text = reader.ReadLine
                    Else
                        DoExtendedNestDetails = "No"
                        txtExtendedNestLayer.Text = "Outside_Nest"
                    End If
                Else
                    DoExtendedNestDetails = "No"
                    txtExtendedNestLayer.Text = "Outside_Nest"
                End If

                If Not reader.EndOfStream Then
                    Contents = reader.ReadLine
                    If Contents.ToUpper.StartsWith("#SIDEDETECTION") Then
                        DoSideDetection = reader.ReadLine
                    Else
                        DoSideDetection = "No"
                    End If
                Else
                    DoSideDetection = "No"
                End If


                ' The reader is closed after the last trailing section. Everything after this only
                ' writes controls and shared arrays, so the stream is not read again.
                reader.Close()
                reader.Dispose()

            End If 'reader.EndOfstream


            ' From here the collected strings are applied. Each check box is set only for the
            ' exact, case-sensitive text Yes. No, any other text, or Nothing from a line past the
            ' end leaves it unchecked.
            If DadoReconst = "Yes" Then
                DadoRecYes.IsChecked = True
            Else
                DadoRecYes.IsChecked = False
            End If

            If RabbetReconst = "Yes" Then
                RabbetRecYes.IsChecked = True
            Else
                RabbetRecYes.IsChecked = False
            End If

            If ToeKickDraw = "Yes" Then
                ToeKickYes.IsChecked = True
            Else
                ToeKickYes.IsChecked = False
            End If

            If AllGeometry = "Yes" Then
                AllGeometryYes.IsChecked = True
            Else
                AllGeometryYes.IsChecked = False
            End If


            If DoDrawBacksideCuttingTools = "Yes" Then
                DrawBacksideCuttingYes.IsChecked = True
            Else
                DrawBacksideCuttingYes.IsChecked = False
            End If
            If DoCutListPartNumbers = "Yes" Then
                CutListPartNumberYes.IsChecked = True
            Else
                CutListPartNumberYes.IsChecked = False
            End If
            If DoPanelization = "Yes" Then
                PanelizationYes.IsChecked = False
            Else
                PanelizationYes.IsChecked = True
            End If
            If DoPartRecognition = "Yes" Then
                PartRecognitionYes.IsChecked = False
            Else
                PartRecognitionYes.IsChecked = True
            End If
            If ExportGeo = "Yes" Then
                ExportSettingsYes.IsChecked = True
            Else
                ExportSettingsYes.IsChecked = False
            End If
            If PersistInAutoCAD = "Yes" Then
                PersistAutoCadYes.IsChecked = True
            Else
                PersistAutoCadYes.IsChecked = False
            End If
            If ShowTextAfterExport = "Yes" Then
                ShowExportResultsYes.IsChecked = True
            Else
                ShowExportResultsYes.IsChecked = False
            End If
            If SeparateBackCSV = "Yes" Then
                SeparateBackCSVYes.IsChecked = True
            Else
                SeparateBackCSVYes.IsChecked = False
            End If
            If MakeThumbNail = "Yes" Then
                ThumbNailYes.IsChecked = True
            Else
                ThumbNailYes.IsChecked = False
            End If
            If DoUpdate = "Yes" Then
                updateCheckBox.IsChecked = True
            Else
                updateCheckBox.IsChecked = False
            End If

            ' DXF and Both select their own items; any other text, including the DWG default,
            ' selects DWG.
            If ExportType = "DXF" Then
                ComboBoxFileType.SelectedItem = ComboFileTypeDXF
            ElseIf ExportType = "Both" Then
                ComboBoxFileType.SelectedItem = ComboFileTypeBoth
            Else
                ComboBoxFileType.SelectedItem = ComboFileTypeDWG
            End If


            ' DoARect may come from the trailing block or from a misplaced line caught by one of
            ' the header checks above.
            If DoARect = "Yes" Then
                ARECYes.IsChecked = True
            Else
                ARECYes.IsChecked = False
            End If

            If DoDescription = "Yes" Then
                EdgebandDescriptionYes.IsChecked = True
            Else
                EdgebandDescriptionYes.IsChecked = False
            End If


            ' Text style, location and alignment each fall through to a default. Any text other
            ' than Standard picks the annotative style, any other than Inside picks outside, and
            ' alignment other than Align or Horizontal picks vertical.
            If TextStyle = "Standard" Then
                ComboBoxTextStyle.SelectedItem = ComboStandardStyle
            Else
                ComboBoxTextStyle.SelectedItem = ComboAnnotativeStyle
            End If

            If TextLocation = "Inside" Then
                ComboBoxTextLocation.SelectedItem = ComboTextInside
            Else
                ComboBoxTextLocation.SelectedItem = ComboTextOutside
            End If

            If TextAlignment = "Align" Then
                ComboBoxTextAlignment.SelectedItem = ComboAlign
            ElseIf TextAlignment = "Horizontal" Then
                ComboBoxTextAlignment.SelectedItem = ComboHorizontal
            Else
                ComboBoxTextAlignment.SelectedItem = ComboVertical
            End If


            If DoTextureOption = "Yes" Then
                TextureAngleYes.IsChecked = True
            Else
                TextureAngleYes.IsChecked = False
            End If


            If DoExtendedNestDetails = "Yes" Then
                ExtendedNestedShapeYes.IsChecked = True
            Else
                ExtendedNestedShapeYes.IsChecked = False
            End If

            If DoSideDetection = "Yes" Then
                SideDetectionYes.IsChecked = True
            Else
                SideDetectionYes.IsChecked = False
            End If

            If ReadIncludeOutside = "Yes" Then
                IncludeOutSideWithBackSideYes.IsChecked = True
            Else
                IncludeOutSideWithBackSideYes.IsChecked = False
            End If


            If ReadAddPocketGeo = "Yes" Then
                AddPocketGeoYes.IsChecked = True
            Else
                AddPocketGeoYes.IsChecked = False
            End If

            If SuppressSolid = "Yes" Then
                SuppressSolidYes.IsChecked = True
            Else
                SuppressSolidYes.IsChecked = False
            End If

            If ShiftOutsideToZero = "Yes" Then
                ShiftOutsideToZeroYes.IsChecked = True
            Else
                ShiftOutsideToZeroYes.IsChecked = False
            End If

            ' The cutout width flag fills column 0 of both CutoutMinMax rows with the text True or
            ' False, beside the minimum value stored in row 1, column 1 earlier.
            If CutoutWidth = "Yes" Then
                CutoutMinMax(0, 0) = "True"
                CutoutMinMax(1, 0) = "True"
            Else
                CutoutMinMax(0, 0) = "False"
                CutoutMinMax(1, 0) = "False"
            End If
            If OutsideClosedShape = "Yes" Then
                OutsideClosedShapeYes.IsChecked = True
            Else
                OutsideClosedShapeYes.IsChecked = False
            End If

            If OutsideOpenShape = "Yes" Then
                OutsideOpenShapeYes.IsChecked = True
            Else
                OutsideOpenShapeYes.IsChecked = False
            End If

            If OutsideSplitOpenShape = "Yes" Then
                OutsideSplitOpenShapeYes.IsChecked = True
            Else
                OutsideSplitOpenShapeYes.IsChecked = False
            End If


            If MBNames = "Yes" Then
                MBNamesYes.IsChecked = True
            Else
                MBNamesYes.IsChecked = False
            End If

            If MBMaterials = "Yes" Then
                MBMaterialsYes.IsChecked = True
            Else
                MBMaterialsYes.IsChecked = False
            End If


            If PartNumberTopFaceOnly = "Yes" Then
                PartNumberTopFaceOnlyYes.IsChecked = True
            Else
                PartNumberTopFaceOnlyYes.IsChecked = False
            End If

            If LegacyCSV = "Yes" Then
                LegacyCSVYes.IsChecked = True
            Else
                LegacyCSVYes.IsChecked = False
            End If

            ' ComboBoxSymbol is called only after every Symbols row this method assigns has been
            ' written, and the first edge-band item is then selected.
            ComboBoxSymbol()
            ComboBoxSymbolName.SelectedItem = ComboEdgeband1

            reader.Dispose()
            reader.Close()

            ' ComboBoxMinMax likewise runs after CutoutMinMax is complete, and the first item of
            ' cbCutoutMinMax is selected.
            ComboBoxMinMax() : cbCutoutMinMax.SelectedIndex = 0

        End Using

    End Sub


End Class
End Namespace
