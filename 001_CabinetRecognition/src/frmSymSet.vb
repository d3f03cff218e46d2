' Edits a symbol settings text file in a dialog. On load, the file named by
' SymbolQualifiedFileName is parsed into the form's controls and into EdgeBandCol; on OK, the
' whole file is rewritten from them. The file starts with a Yes/No line, followed by sections
' whose header lines start with "#". Top, X-Axis, DrawingOptions, TextureOption,
' ExtendedNestOption and SideDetection are fixed sections, and any other header is taken as an
' edge band type. Choosing an entry in lstDwgs shows that band in three text boxes, and their
' TextChanged handlers write edits back into the matching band, which SetSymbolSettings later
' saves.
Imports System.Windows.Forms
Imports System.IO

Public Class frmSymSet
    ''' <summary>
    ''' One edge band section. Type is the header text after "#", followed in the file by
    ''' appearance, description and offset lines, all kept as strings.
    ''' </summary>
    Private Structure EdgeBand
        Public Type As String
        Public Appearance As String
        Public Description As String
        Public Offset As String
    End Structure

    ''' <summary>
    ''' These hold the Top and X-Axis appearance read on load, and SetSymbolSettings writes them
    ''' back when the matching text box is left blank.
    ''' </summary>
    Property TopAppearance As String
    Property XAxisAppearance As String

    ''' <summary>
    ''' Style names offered in lstStyle. This must be assigned before the form loads, because
    ''' GetSymbolSettings iterates it when it reaches the DrawingOptions section.
    ''' </summary>
    Property StyleNames As List(Of String)
    Property SymbolQualifiedFileName As String
    Property IsAppearanceRecSettingsCurrent As Boolean
    ''' <summary>
    ''' Edge bands in file order, one boxed EdgeBand per item, addressed by 1-based positions in
    ''' Item, Add and Remove.
    ''' </summary>
    Private EdgeBandCol As Collection = New Collection

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SetSymbolSettings()
        ' Set only after the file has been rewritten; Cancel saves nothing and leaves this
        ' property unchanged.
        Me.IsAppearanceRecSettingsCurrent = False
        Me.Close()
    End Sub

    Private Sub frmSymSet_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        btnOk.Focus()
    End Sub

    Private Sub frmSymSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading fills the controls from the file, so SymbolQualifiedFileName must name a
        ' readable file before the form is shown.
        GetSymbolSettings()
    End Sub

    Private Sub GetSymbolSettings()
        Dim SR As StreamReader = New System.IO.StreamReader(SymbolQualifiedFileName)
        Dim LnTrim As String = ""
        Dim LnPre As String = ""
        Dim EB As EdgeBand
        Dim CurrentItem As Integer
        Dim DefaultSelectedItemIndex As Integer
        Dim StyleName As String
        Try

        ' Defaults for sections the file may lack; a matching section read below overwrites them.
        chkTextureOption.Checked = False
        chkUseNestOpt.Checked = False
        txtExtendedNestLayer.Text = "OutSide_Nest"
        chkSideDetection.Checked = False

        ' The first line is the global appearance flag, and any text containing YES in any case
        ' checks the box.
        LnTrim = SR.ReadLine.Trim
        If LnTrim.ToUpper.Contains("YES") Then
            chkUseAppear.Checked = True
        Else
            chkUseAppear.Checked = False
        End If

        ' Lines not starting with "#" between sections are skipped, and each known header consumes
        ' a fixed number of the lines that follow it.
        While SR.EndOfStream = False
            LnTrim = SR.ReadLine.Trim
            If LnTrim.ToUpper.StartsWith("#") = True Then
                LnPre = LnTrim.Substring(1)
                Select Case LnPre.ToUpper.Trim
                    Case "TOP"
                        LnTrim = SR.ReadLine.Trim
                        TopAppearance = LnTrim
                        txtTopAppear.Text = LnTrim
                        ' The two lines after the appearance are read and discarded;
                        ' SetSymbolSettings writes "Top" and "0.0" in those places.
                        LnTrim = SR.ReadLine.Trim
                        LnTrim = SR.ReadLine.Trim
                    Case "X-AXIS"
                        LnTrim = SR.ReadLine.Trim
                        XAxisAppearance = LnTrim
                        txtXAxisAppear.Text = LnTrim
                        LnTrim = SR.ReadLine.Trim
                        LnTrim = SR.ReadLine.Trim
                    Case "DRAWINGOPTIONS"
                        LnTrim = SR.ReadLine.Trim
                        If LnTrim.ToUpper.Contains("YES") Then
                            chkUseText.Checked = True
                        Else
                            chkUseText.Checked = False
                        End If
                        LnTrim = SR.ReadLine.Trim
                        txtHeight.Text = LnTrim

                        LnTrim = SR.ReadLine.Trim
                        CurrentItem = 0
                        DefaultSelectedItemIndex = 0
                        lstStyle.Items.Clear()
                        ' Example: StyleNames {"Standard", "Bold"} with the file line "bold"
                        ' selects index 1, while a name not in the list leaves index 0 selected.
                        For Each StyleName In StyleNames
                            lstStyle.Items.Add(StyleName)
                            If StyleName.ToUpper = LnTrim.ToUpper Then
                                DefaultSelectedItemIndex = CurrentItem
                            End If
                            CurrentItem = CurrentItem + 1
                        Next
                        lstStyle.SelectedIndex = DefaultSelectedItemIndex

                        LnTrim = SR.ReadLine.Trim
                        DefaultSelectedItemIndex = 0
                        lstLocation.Items.Clear()
                        lstLocation.Items.Add("Inside")
                        lstLocation.Items.Add("Outside")
                        ' Any value other than OUTSIDE, in any case, selects Inside.
                        If LnTrim.ToUpper = "OUTSIDE" Then DefaultSelectedItemIndex = 1
                        lstLocation.SelectedIndex = DefaultSelectedItemIndex

                        LnTrim = SR.ReadLine.Trim
                        DefaultSelectedItemIndex = 0
                        lstAlignment.Items.Clear()
                        lstAlignment.Items.Add("Align")
                        lstAlignment.Items.Add("Horizontal")
                        If LnTrim.ToUpper = "HORIZONTAL" Then DefaultSelectedItemIndex = 1
                        lstAlignment.Items.Add("Vertical")
                        ' HORIZONTAL selects 1 and VERTICAL selects 2; anything else stays on
                        ' Align at 0.
                        If LnTrim.ToUpper = "VERTICAL" Then DefaultSelectedItemIndex = 2
                        lstAlignment.SelectedIndex = DefaultSelectedItemIndex

                    Case "TEXTUREOPTION"
                        LnTrim = SR.ReadLine.Trim
                        If LnTrim.ToUpper.Contains("YES") Then
                            chkTextureOption.Checked = True
                        Else
                            chkTextureOption.Checked = False
                        End If

                    Case "EXTENDEDNESTOPTION"
                        LnTrim = SR.ReadLine.Trim
                        If LnTrim.ToUpper.Contains("YES") Then
                            chkUseNestOpt.Checked = True
                        Else
                            chkUseNestOpt.Checked = False
                        End If
                        LnTrim = SR.ReadLine.Trim
                        txtExtendedNestLayer.Text = LnTrim

                    Case "SIDEDETECTION"
                        LnTrim = SR.ReadLine.Trim
                        If LnTrim.ToUpper.Contains("YES") Then
                            chkSideDetection.Checked = True
                        Else
                            chkSideDetection.Checked = False
                        End If

                    ' Any other header is an edge band. Its Type keeps the header text as written,
                    ' and the next three lines are its appearance, description and offset.
                    Case Else
                        EB = New EdgeBand
                        EB.Type = LnPre
                        LnTrim = SR.ReadLine.Trim
                        EB.Appearance = LnTrim
                        LnTrim = SR.ReadLine.Trim
                        EB.Description = LnTrim
                        LnTrim = SR.ReadLine.Trim
                        EB.Offset = LnTrim
                        EdgeBandCol.Add(EB)
                End Select
            End If
        End While
        lstDwgs.Items.Clear()
        For Each EdgeBandObj In EdgeBandCol
            EB = CType(EdgeBandObj, EdgeBand)
            lstDwgs.Items.Add(EB.Type)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which already shows the first band.
        ' Item(1) below is that same band because Collection is 1-based, so at least one edge band
        ' section is needed here.
        lstDwgs.SelectedIndex = 0
        EB = CType(EdgeBandCol.Item(1), EdgeBand)
        If EB.Type.ToUpper.Contains("EDGE") = True Then
            lblSymType.Text = "Single Edge"
        Else
            lblSymType.Text = "All Around"
        End If
        txtAppearName.Text = EB.Appearance
        txtAppearDesc.Text = EB.Description
        txtOffset.Text = EB.Offset
        Finally
            ' The reader is closed even when parsing throws, for example when ReadLine returns
            ' Nothing at the end of the file and Trim fails.
            SR.Close()
            SR.Dispose()
        End Try
    End Sub

    Sub SetSymbolSettings()
        ' A StreamWriter built from just a path overwrites the file. The section order written
        ' here may differ from the order read, because GetSymbolSettings dispatches on each
        ' header.
        Dim SW As StreamWriter = New System.IO.StreamWriter(SymbolQualifiedFileName)

        If chkUseAppear.Checked = True Then
            SW.WriteLine("Yes")
        Else
            SW.WriteLine("No")
        End If

        SW.WriteLine("#Top")
        ' A blank box falls back to the value read on load, and that value is also put back into
        ' the box.
        If txtTopAppear.Text.Trim = "" Then txtTopAppear.Text = TopAppearance
        SW.WriteLine(txtTopAppear.Text)
        SW.WriteLine("Top")
        SW.WriteLine("0.0")

        SW.WriteLine("#X-Axis")
        If txtXAxisAppear.Text.Trim = "" Then txtXAxisAppear.Text = XAxisAppearance
        SW.WriteLine(txtXAxisAppear.Text)
        SW.WriteLine("X-Axis")
        SW.WriteLine("0.0")

        Dim EB As EdgeBand
        For Each EBObj In EdgeBandCol
            EB = CType(EBObj, EdgeBand)
            SW.WriteLine("#" & EB.Type)
            ' A blank appearance or description is saved as NA so the band keeps its three value
            ' lines, while the offset is written as it is, even when empty.
            If EB.Appearance.Trim = "" Then
                SW.WriteLine("NA")
            Else
                SW.WriteLine(EB.Appearance)
            End If

            If EB.Description.Trim = "" Then
                SW.WriteLine("NA")
            Else
                SW.WriteLine(EB.Description)
            End If

            SW.WriteLine(EB.Offset)

        Next

        SW.WriteLine("#DrawingOptions")
        If chkUseText.Checked Then
            SW.WriteLine("Yes")
        Else
            SW.WriteLine("No")
        End If
        SW.WriteLine(txtHeight.Text)
        ' The selected items are written as text and come from the lists filled on load.
        SW.WriteLine(lstStyle.SelectedItem)
        SW.WriteLine(lstLocation.SelectedItem)
        SW.WriteLine(lstAlignment.SelectedItem)

        SW.WriteLine("#TextureOption")
        If chkTextureOption.Checked Then
            SW.WriteLine("Yes")
        Else
            SW.WriteLine("No")
        End If

        SW.WriteLine("#ExtendedNestOption")
        If chkUseNestOpt.Checked Then
            SW.WriteLine("Yes")
        Else
            SW.WriteLine("No")
        End If
        ' An empty layer name is replaced by the same default used on load.
        If txtExtendedNestLayer.Text = "" Then txtExtendedNestLayer.Text = "OutSide_Nest"
        SW.WriteLine(txtExtendedNestLayer.Text)

        SW.WriteLine("#SideDetection")
        If chkSideDetection.Checked = True Then
            SW.WriteLine("Yes")
        Else
            SW.WriteLine("No")
        End If


        SW.Close()
        SW.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the band whose Type equals the selected entry, ignoring case. Setting a box to new
    ''' text raises its TextChanged handler, which stores the value back into the same band.
    ''' </summary>
    Private Sub lstDwgs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDwgs.SelectedIndexChanged
        Dim EdgeBandType As String = lstDwgs.SelectedItem
        Dim EB As EdgeBand

        For Each EBObj In EdgeBandCol
            EB = CType(EBObj, EdgeBand)
            If EdgeBandType.ToUpper = EB.Type.ToUpper Then
                If EB.Type.ToUpper.Contains("EDGE") = True Then
                    lblSymType.Text = "Single Edge"
                Else
                    lblSymType.Text = "All Around"
                End If
                txtAppearName.Text = EB.Appearance
                txtAppearDesc.Text = EB.Description
                txtOffset.Text = EB.Offset
            End If
        Next
    End Sub

    Private Sub txtAppearName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAppearName.TextChanged
        ' Space-separated list of characters to strip from appearance names; splitting on spaces
        ' yields twelve single-character tokens.
        Dim Find As String = "/ \ : * ? < > | , ' ; ="
        Dim i As Integer
        Dim CM As Integer
        Dim Name As String = ""
        Dim FindChars() As String

        Dim EdgeBandType As String = lstDwgs.SelectedItem
        Dim EB As EdgeBand
        Dim j As Integer
        Dim NumEdgeBands As Integer = EdgeBandCol.Count
        ' Finds the 1-based position j of the first band whose Type matches the selected entry,
        ' ignoring case.
        For i = 1 To NumEdgeBands
            EB = CType(EdgeBandCol.Item(i), EdgeBand)
            If EdgeBandType.ToUpper = EB.Type.ToUpper Then
                j = i
                Exit For
            End If
        Next

        Name = txtAppearName.Text
        FindChars = Find.Split(" "c)
        CM = UBound(FindChars)

        ' Example: "Oak/Light;2" becomes "OakLight2".
        For i = 0 To CM
            Name = Name.Replace(FindChars(i), "")
        Next

        ' Writing the filtered text back raises this handler again only when something was
        ' removed, and that second pass finds nothing left to strip.
        txtAppearName.Text = Name

        EB = CType(EdgeBandCol.Item(j), EdgeBand)
        EB.Appearance = Name
        ' EdgeBand is a structure, so EB is an unboxed copy and changing it leaves the stored item
        ' as it was. The edited copy is added before position j and the original removed, which
        ' keeps the list order that SetSymbolSettings writes out.
        EdgeBandCol.Add(EB, , j)
        EdgeBandCol.Remove(j + 1)

    End Sub

    Private Sub txtAppearDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAppearDesc.TextChanged
        Dim EdgeBandType As String = lstDwgs.SelectedItem
        Dim EB As EdgeBand
        Dim j As Integer
        Dim i As Integer
        Dim NumEdgeBands As Integer = EdgeBandCol.Count

        Dim Desc As String
        For i = 1 To NumEdgeBands
            EB = CType(EdgeBandCol.Item(i), EdgeBand)
            If EdgeBandType.ToUpper = EB.Type.ToUpper Then
                j = i
                Exit For
            End If
        Next

        ' Descriptions are stored as typed, without the character filtering applied to appearance
        ' names.
        Desc = txtAppearDesc.Text

        EB = CType(EdgeBandCol.Item(j), EdgeBand)
        EB.Description = Desc
        EdgeBandCol.Add(EB, , j)
        EdgeBandCol.Remove(j + 1)

    End Sub

    Private Sub txtOffset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOffset.TextChanged
        Dim EdgeBandType As String = lstDwgs.SelectedItem
        Dim EB As EdgeBand
        Dim NumEdgeBands As Integer = EdgeBandCol.Count
        Dim i As Integer
        Dim j As Integer
        Dim Offset As String

        For i = 1 To NumEdgeBands
            EB = CType(EdgeBandCol.Item(i), EdgeBand)
            If EdgeBandType.ToUpper = EB.Type.ToUpper Then
                j = i
                Exit For
            End If
        Next

        Offset = txtOffset.Text
        EB = CType(EdgeBandCol.Item(j), EdgeBand)
        ' Numeric text such as "1.5" is stored. A lone "-" or "+" empties the stored offset,
        ' because Substring(0) is the whole string. Other text such as "12a" puts the stored
        ' offset back in the box, which raises this handler again with that value.
        If Not IsNumeric(Offset) Then
            If Offset.Substring(0) = "-" Or Offset.Substring(0) = "+" Then
                EB.Offset = ""
            Else
                txtOffset.Text = EB.Offset
            End If
        Else
            EB.Offset = Offset
        End If
        ' This is the same replace-at-position-j step used for the appearance name, keeping the
        ' band's place in the list.
        EdgeBandCol.Add(EB, , j)
        EdgeBandCol.Remove(j + 1)
    End Sub
End Class
