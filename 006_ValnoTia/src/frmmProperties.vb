' A dialog that sets the "Stock Number" property of the active Inventor part, or of the part
' occurrences in the active assembly, from a code the user types or double-clicks in a
' material-code grid. On load it reads the active document's name, description and current stock
' number, binds the grid to PublicFunctions.MatCodesTbl, and fills the material, code and
' thickness combos from PublicFunctions.PartInfo. Editing the code box turns on Apply and Cancel
' and turns off Close. Apply runs ApplyChanges, which uses the material and thickness combos to
' choose which assembly parts get the code and fills empty Comments with the part thickness, each
' write inside an Inventor transaction. The Update button narrows the grid to a filtered copy of
' the code table.
Imports Inventor
Public Class frmmProperties
    Inherits Windows.Forms.Form

    ''' <summary>
    ''' Assigned only through the ActiveDoc property, whose setter also sets IsAssembly.
    ''' </summary>
    Dim m_ActiveDoc As Inventor.Document
    Private m_AssemblyDocument As AssemblyDocument
    Private m_IsAssembly As Boolean
    ''' <summary>
    ''' Shared by every property write in the form; it holds the most recently started transaction,
    ''' which the Catch blocks abort.
    ''' </summary>
    Private trans As Inventor.Transaction = Nothing
    ''' <summary>
    ''' Code box text captured at load, put back by Cancel.
    ''' </summary>
    Private m_OriginalMatCode As String
    Private ApplyingChanges As Boolean = False

    Private Property AssemblyDocument() As AssemblyDocument
        Get
            Return m_AssemblyDocument
        End Get
        Set(ByVal Value As AssemblyDocument)
            m_AssemblyDocument = Value
        End Set
    End Property

    Private Property IsAssembly() As Boolean
        Get
            Return m_IsAssembly
        End Get
        Set(ByVal Value As Boolean)
            m_IsAssembly = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter classifies the document: AssemblyDocument is assigned only for an assembly, so
    ''' for a part it keeps its earlier value.
    ''' </summary>
    Private Property ActiveDoc() As Inventor.Document
        Get
            Return m_ActiveDoc
        End Get

        Set(ByVal Value As Inventor.Document)
            m_ActiveDoc = Value
            If m_ActiveDoc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                AssemblyDocument = m_ActiveDoc
                IsAssembly = True
            Else
                IsAssembly = False
            End If

        End Set
    End Property
    ''' <summary>
    ''' Load must run before any other handler, because ActiveDoc, the grid binding, the combos and
    ''' m_OriginalMatCode are all set here.
    ''' </summary>
    Private Sub frmmProperties_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ActiveDoc = PublicFunctions.objInvApp.ActiveDocument

            btnCancel.Enabled = False

            If IsAssembly Then
                lblName.Text = "Assembly Name:"
            Else
                lblName.Text = "Part Name:"
            End If
            ' The file name loses its folder and its last extension, e.g. "C:\Jobs\Bracket.ipt"
            ' gives "Bracket"; a name with no dot gives -1 from LastIndexOf, so Substring throws
            ' and the Catch reports it.
            Dim partFileName = ActiveDoc.FullFileName
            partFileName = System.IO.Path.GetFileName(partFileName)

            Dim fd_pos = partFileName.LastIndexOf(".")
            partFileName = partFileName.Substring(0, fd_pos)

            lblPartName.Text = partFileName
            lblPartDesc.Text = ActiveDoc.PropertySets("Design Tracking Properties").Item("Description").Value
            ' Setting txtMatCode.Text raises TextChanged, which enables Apply and Cancel and
            ' disables Close, so the button states are saved here and put back after the load,
            ' with Cancel forced off.
            Dim applyWasEnabled As Boolean = btnApply.Enabled
            Dim closeWasEnabled As Boolean = btnClose.Enabled
            txtMatCode.Text = ActiveDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value
            btnApply.Enabled = applyWasEnabled
            btnCancel.Enabled = False
            btnClose.Enabled = closeWasEnabled
            ' Recorded after the text is loaded, so Cancel restores exactly what the document
            ' held.
            m_OriginalMatCode = txtMatCode.Text

            Dim bsMatCodesTbl = New BindingSource()
            bsMatCodesTbl.DataSource = PublicFunctions.MatCodesTbl

            gvMatCodes.DataSource = bsMatCodesTbl
            ' Four decimals in the grid match the four-decimal strings that ThicknessFilters puts
            ' in its combo.
            gvMatCodes.Columns("Thickness").DefaultCellStyle.Format = "N4"

            ' The three combo builders read PublicFunctions.PartInfo, so they run only after
            ' GetPartInfo(False).
            PublicFunctions.ReadSCIMSettings()
            PublicFunctions.GetPartInfo(False)
            GridFilters()
            MaterialFilters()
            CodeFilters()
            ThicknessFilters()

            btnClose.Text = "Close"
            btnClose.Select()
            Me.Focus()
        Catch ex As Exception
            MsgBox("mProperties: " + ex.ToString)
        End Try
    End Sub

    Private Sub GridFilters()
        gvMatCodes.RowHeadersVisible = False
        gvMatCodes.Columns("MaterialID").Visible = False

    End Sub

    ''' <summary>
    ''' Builds the material combo from the distinct, trimmed Material values in PartInfo, skipping
    ''' blanks; the Collection key gives the uniqueness, and its keys ignore case, so "Steel" and
    ''' "STEEL" give one entry, spelled as first seen.
    ''' </summary>
    Private Sub MaterialFilters()
        Dim MatDescription As String
        Dim coll As New Collection

        For Each part As PublicFunctions.PartData In PublicFunctions.PartInfo
            MatDescription = part.Material
            MatDescription = MatDescription.Trim()
            If MatDescription <> "" Then
                If Not coll.Contains(MatDescription) Then
                    coll.Add(MatDescription, MatDescription)
                End If
            End If
        Next

        ' "All" goes in first, ahead of the materials; ApplyChanges and btnUpdate_Click read it
        ' back as "ALL" after upper-casing.
        cboMaterial.Items.Add("All")
        For Each MatDescription In coll
            cboMaterial.Items.Add(MatDescription)
        Next
        cboMaterial.SelectedValue = "All"
        cboMaterial.SelectedText = "All"

    End Sub

    ''' <summary>
    ''' Same pattern as MaterialFilters, applied to the trimmed Stock values of PartInfo.
    ''' </summary>
    Private Sub CodeFilters()
        Dim MatCode As String
        Dim Coll As New Collection

        For Each part As PublicFunctions.PartData In PublicFunctions.PartInfo
            MatCode = part.Stock
            MatCode = MatCode.Trim()
            If MatCode <> "" Then
                If Not Coll.Contains(MatCode) Then
                    Coll.Add(MatCode, MatCode)
                End If
            End If
        Next

        cboCode.Items.Add("All")
        For Each MatCode In Coll
            cboCode.Items.Add(MatCode)
        Next
        cboCode.SelectedValue = "All"
        cboCode.SelectedText = "All"

    End Sub

    ''' <summary>
    ''' Thicknesses are grouped by their four-decimal string, so 0.12501 and 0.12504 both become
    ''' "0.1250" and give one combo entry.
    ''' </summary>
    Private Sub ThicknessFilters()
        Dim matThickness As Double
        Dim ThicknessStr As String
        Dim coll As New Collection

        For Each part As PublicFunctions.PartData In PublicFunctions.PartInfo
            matThickness = part.Thickness
            ' Values of 0.0001 or less, including zero for a part with no thickness, are left out
            ' of the combo.
            If matThickness > 0.0001 Then
                ThicknessStr = FormatNumber(matThickness, 4)
                If Not coll.Contains(ThicknessStr) Then
                    coll.Add(ThicknessStr, ThicknessStr)
                End If
            End If
        Next

        cboThickness.Items.Add("All")
        For Each ThicknessStr In coll
            cboThickness.Items.Add(ThicknessStr)
        Next
        cboThickness.SelectedValue = "All"
        cboThickness.SelectedText = "All"

    End Sub

    ''' <summary>
    ''' Writes the code box text, upper-cased, to the Stock Number property. For an assembly it goes
    ''' to the selected part occurrences; for a part, only to the active document. PartInfo is
    ''' rebuilt with GetPartInfo(True) before the name lookups.
    ''' </summary>
    Private Sub ApplyChanges()
        PublicFunctions.GetPartInfo(True)
        Dim partDetails As PublicFunctions.PartData
        Dim partMaterial As String
        Dim partThickness As Double
        Dim MatCodeChange As Boolean
        Dim newMatCode As String = txtMatCode.Text.ToUpper

        If IsAssembly Then
            Dim asmCompDef As ComponentDefinition = ActiveDoc.ComponentDefinition
            Dim matlFilter As String = cboMaterial.Text.ToUpper
            Dim thkFilter As String = cboThickness.Text.ToUpper
            ' Thickness text that is not a number counts as All, as in the grid filter (btnUpdate).
            If Not IsNumeric(thkFilter) Then thkFilter = "ALL"
            ' Only the top-level occurrences are walked here; occurrences with children are passed
            ' to processAllSubOcc.
            For Each Occ As ComponentOccurrence In asmCompDef.Occurrences
                If Not IsNothing(Occ.ReferencedDocumentDescriptor) Then
                    If Not Occ.ReferencedDocumentDescriptor.ReferenceMissing Then
                        ' An occurrence with no sub-occurrences is handled as a part below; the
                        ' ElseIf further down belongs to this If, so assembly occurrences that
                        ' have children go to processAllSubOcc.
                        If Occ.SubOccurrences.Count = 0 Then ' Not a Sub-Assembly  

                            If Occ.DefinitionDocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                                ' Occurrences whose surface area is 0.00001 or less are skipped,
                                ' so a part with no geometry is not edited.
                                If Occ.MassProperties.Area > 0.00001 Then
                                    Dim partDoc As Document = CType(CType(Occ.Definition, PartComponentDefinition).Document, Document)
                                    Dim docName As String = partDoc.FullDocumentName
                                    docName = System.IO.Path.GetFileName(docName)
                                    Dim fd_pos = docName.LastIndexOf(".")
                                    docName = docName.Substring(0, fd_pos)
                                    ' The lookup key is the part's file name without folder or
                                    ' extension, built the same way as in the Load handler.
                                    partDetails = PartInfo(docName)

                                    MatCodeChange = False

                                    If Not IsNothing(partDetails) Then
                                        partMaterial = partDetails.Material.ToUpper
                                        partThickness = partDetails.Thickness
                                        Dim docMatCode As String = partDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value

                                        ' The filters are tested only if the document code differs
                                        ' from PartInfo, the new code differs from PartInfo, or
                                        ' both document and PartInfo codes are blank. E.g.
                                        ' document "A1", PartInfo "A1", new "A1" skips the part.
                                        ' Case and surrounding spaces are ignored.
                                        If docMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                                           newMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                                           (docMatCode.Trim = "" And partDetails.Stock.Trim = "") Then
                                            ' thkFilter is either "ALL" or numeric here, so the
                                            ' four branches cover every pairing; a thickness match
                                            ' needs a difference under 0.00001, e.g. a filter of
                                            ' "0.1250" matches a part of 0.12500 but not 0.12510.
                                            If matlFilter = "ALL" And thkFilter = "ALL" Then
                                                MatCodeChange = True
                                            ElseIf matlFilter = "ALL" And IsNumeric(thkFilter) Then
                                                If Math.Abs(partThickness - CType(thkFilter, Double)) < 0.00001 Then MatCodeChange = True
                                            ElseIf matlFilter <> "ALL" And thkFilter = "ALL" Then
                                                If matlFilter = partMaterial Then MatCodeChange = True
                                            Else
                                                If matlFilter = partMaterial And Math.Abs(partThickness - CType(thkFilter, Double)) < 0.00001 Then MatCodeChange = True
                                            End If
                                        End If
                                    Else
                                        ' A part with no PartInfo record always gets the new code,
                                        ' whatever the filters say.
                                        MatCodeChange = True
                                    End If

                                    ' Each part's code write is its own transaction; a failure is
                                    ' reported and aborted, and the loop goes on to the next
                                    ' occurrence.
                                    If MatCodeChange Then
                                        Try
                                            trans = objInvApp.TransactionManager.StartTransaction(partDoc, "mProperties Edit")
                                            partDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value = newMatCode
                                            trans.End()
                                        Catch ex As Exception
                                            MsgBox("mProperties Assembly Edit: " + ex.ToString)
                                            If Not trans Is Nothing Then trans.Abort()
                                        End Try
                                    End If

                                    ' Only parts with a PartInfo record get this; an existing
                                    ' non-blank Comments value is kept (trimmed), and a blank one
                                    ' becomes e.g. "Part Thickness = 0.1250" for a thickness of
                                    ' 0.125.
                                    If Not IsNothing(partDetails) Then
                                        Try
                                            trans = objInvApp.TransactionManager.StartTransaction(partDoc, "mProperties Edit")
                                            Dim ThicknessString = FormatNumber(partDetails.Thickness, 4)
                                            Dim docComments As String = partDoc.PropertySets("Inventor Summary Information").Item("Comments").Value
                                            docComments = docComments.Trim()
                                            If docComments = "" Then
                                                docComments = "Part Thickness = " & ThicknessString
                                            End If
                                            partDoc.PropertySets("Inventor Summary Information").Item("Comments").Value = docComments
                                            trans.End()
                                        Catch ex As Exception
                                            MsgBox("mProperties Assembly Edit: " + ex.ToString)
                                            If Not trans Is Nothing Then trans.Abort()
                                        End Try
                                    End If
                                End If

                            End If

                        ElseIf Occ.DefinitionDocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                            ' The filters passed down are already upper-cased and normalized, so
                            ' processAllSubOcc applies the same selection rules.
                            processAllSubOcc(Occ, newMatCode, matlFilter, thkFilter)
                        End If
                    End If
                End If

            Next

        Else ' its a part file
            ' A part document is edited in one transaction covering both the code and the Comments
            ' write, and the material and thickness combos are not consulted.
            Try
                Dim docName As String = ActiveDoc.FullDocumentName
                docName = System.IO.Path.GetFileName(docName)
                Dim fd_pos = docName.LastIndexOf(".")
                docName = docName.Substring(0, fd_pos)
                partDetails = PartInfo(docName)

                trans = objInvApp.TransactionManager.StartTransaction(ActiveDoc, "mProperties Edit")

                MatCodeChange = False

                If Not IsNothing(partDetails) Then
                    Dim docMatCode As String = ActiveDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value
                    If docMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                       newMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                       (docMatCode.Trim = "" And partDetails.Stock.Trim = "") Then
                        ' Same three-way test as the assembly branch, but a true result is enough
                        ' to write the code.
                        MatCodeChange = True
                    End If
                Else
                    MatCodeChange = True
                End If

                If MatCodeChange Then
                    ActiveDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value = newMatCode
                End If

                If Not IsNothing(partDetails) Then
                    Dim ThicknessString = FormatNumber(partDetails.Thickness, 4)
                    Dim docComments As String = ActiveDoc.PropertySets("Inventor Summary Information").Item("Comments").Value
                    docComments = docComments.Trim()
                    If docComments = "" Then
                        docComments = "Part Thickness = " & ThicknessString
                    End If
                    ActiveDoc.PropertySets("Inventor Summary Information").Item("Comments").Value = docComments
                End If

                trans.End()
            Catch ex As Exception
                MsgBox("mProperties Part Edit: " + ex.ToString)
                If Not trans Is Nothing Then trans.Abort()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Applies the same per-part rules as ApplyChanges to the direct sub-occurrences of oCompOcc.
    ''' Sub-occurrences that have children of their own are passed over, so only one nested level is
    ''' reached.
    ''' </summary>
    Private Sub processAllSubOcc(ByVal oCompOcc As ComponentOccurrence, ByVal newMatCode As String, ByVal MatFilter As String, ByVal ThkFilter As String)
        Dim partDetails As PublicFunctions.PartData
        Dim partMaterial As String
        Dim partThickness As Double
        Dim MatCodeChange As Boolean

        For Each Occ As ComponentOccurrence In oCompOcc.SubOccurrences

            If Not IsNothing(Occ.ReferencedDocumentDescriptor) Then
                If Not Occ.ReferencedDocumentDescriptor.ReferenceMissing Then
                    If Occ.SubOccurrences.Count = 0 Then ' Not a Sub-Assembly  

                        If Occ.DefinitionDocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                            If Occ.MassProperties.Area > 0.00001 Then
                                Dim partDoc As Document = CType(CType(Occ.Definition, PartComponentDefinition).Document, Document)
                                Dim docName As String = partDoc.FullDocumentName
                                docName = System.IO.Path.GetFileName(docName)
                                Dim fd_pos = docName.LastIndexOf(".")
                                docName = docName.Substring(0, fd_pos)
                                partDetails = PartInfo(docName)

                                MatCodeChange = False

                                If Not IsNothing(partDetails) Then
                                    partMaterial = partDetails.Material.ToUpper
                                    partThickness = partDetails.Thickness
                                    Dim docMatCode As String = partDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value

                                    If docMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                                    newMatCode.Trim.ToUpper <> partDetails.Stock.Trim.ToUpper Or
                                    (docMatCode.Trim = "" And partDetails.Stock.Trim = "") Then
                                        If MatFilter = "ALL" And ThkFilter = "ALL" Then
                                            MatCodeChange = True
                                        ElseIf MatFilter = "ALL" And IsNumeric(ThkFilter) Then
                                            If Math.Abs(partThickness - CType(ThkFilter, Double)) < 0.00001 Then MatCodeChange = True
                                        ElseIf MatFilter <> "ALL" And ThkFilter = "ALL" Then
                                            If MatFilter = partMaterial Then MatCodeChange = True
                                        Else
                                            If MatFilter = partMaterial And Math.Abs(partThickness - CType(ThkFilter, Double)) < 0.00001 Then MatCodeChange = True
                                        End If
                                    End If

                                Else
                                    MatCodeChange = True
                                End If

                                If MatCodeChange Then
                                    Try
                                        trans = objInvApp.TransactionManager.StartTransaction(partDoc, "mProperties Edit")
                                        partDoc.PropertySets("Design Tracking Properties").Item("Stock Number").Value = newMatCode
                                        trans.End()
                                    Catch ex As Exception
                                        MsgBox("mProperties Sub-Assembly Edit: " + ex.ToString)
                                        If Not trans Is Nothing Then trans.Abort()
                                    End Try
                                End If

                                If Not IsNothing(partDetails) Then
                                    Try
                                        trans = objInvApp.TransactionManager.StartTransaction(partDoc, "mProperties Edit")
                                        Dim ThicknessString = FormatNumber(partDetails.Thickness, 4)
                                        Dim docComments As String = partDoc.PropertySets("Inventor Summary Information").Item("Comments").Value
                                        docComments = docComments.Trim()
                                        If docComments = "" Then
                                            docComments = "Part Thickness = " & ThicknessString
                                        End If
                                        partDoc.PropertySets("Inventor Summary Information").Item("Comments").Value = docComments
                                        trans.End()
                                    Catch ex As Exception
                                        MsgBox("mProperties Assembly Edit: " + ex.ToString)
                                        If Not trans Is Nothing Then trans.Abort()
                                    End Try
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Restoring the original text raises TextChanged if it differs, which turns Apply and Cancel
    ''' back on and Close off; if the form is shown modally, setting DialogResult also closes it.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        txtMatCode.Text = m_OriginalMatCode
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The buttons are reset only after ApplyChanges returns, so Close stays disabled if an
    ''' exception escapes it.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ApplyChanges()
        btnApply.Enabled = False
        btnCancel.Enabled = False
        btnClose.Enabled = True
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for the header row, so a double-click there is ignored; otherwise the third
    ''' cell of the row fills the code box, which raises TextChanged.
    ''' </summary>
    Private Sub gvMatCodes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gvMatCodes.CellDoubleClick
        If e.RowIndex > -1 Then
            txtMatCode.Text = gvMatCodes.Rows(e.RowIndex).Cells(2).Value
        End If
    End Sub

    ''' <summary>
    ''' Any change to the code box, whether typed, picked from the grid or restored by Cancel, marks
    ''' the form as having unapplied changes.
    ''' </summary>
    Private Sub txtMatCode_TextChanged(sender As Object, e As EventArgs) Handles txtMatCode.TextChanged
        btnCancel.Enabled = True
        btnApply.Enabled = True
        btnClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the rows of MatCodesTbl whose description and code start with the
    ''' material and code combo text and whose thickness is within 0.00001 of the thickness combo;
    ''' "ALL" or non-numeric thickness text skips that test.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim DescComboVal As String = cboMaterial.Text.Trim.ToUpper
        Dim CodeComboVal As String = cboCode.Text.Trim.ToUpper
        Dim ThickComboString As String = cboThickness.Text.Trim.ToUpper
        Dim ThickComboVal As Double
        If IsNumeric(ThickComboString) Then
            ThickComboVal = CType(ThickComboString, Double)
        Else
            ThickComboString = "ALL"
        End If

        ' With every filter at "ALL" the grid is bound straight back to the full table instead of
        ' a filtered copy.
        If DescComboVal = "ALL" And CodeComboVal = "ALL" And ThickComboString = "ALL" Then
            Dim bsStockCodeTbl = New BindingSource()
            bsStockCodeTbl.DataSource = PublicFunctions.MatCodesTbl
            gvMatCodes.DataSource = bsStockCodeTbl
            gvMatCodes.Refresh()
            Return
        End If

        Dim MatDesc As String
        Dim MatCode As String
        Dim MatThick As Double

        ' The original table is iterated while rows are removed from its copy, so the copy's index
        ' must be tracked apart from the loop.
        Dim MatCodesFilter As New DataTable()
        MatCodesFilter = PublicFunctions.MatCodesTbl.Copy()

        Dim MatCodesRow As DataRow
        Dim MatCodesRowIndex As Integer = 0

        For Each row As DataRow In PublicFunctions.MatCodesTbl.Rows
            MatCodesRow = MatCodesFilter.Rows(MatCodesRowIndex)

            MatDesc = row("MatDesc")
            MatDesc = MatDesc.Trim.ToUpper
            MatCode = row("MatCode")
            MatCode = MatCode.Trim.ToUpper
            MatThick = row("Thickness")

            ' Matches are by prefix, so "ST" keeps both "STEEL" and "STAINLESS"; any row that
            ' fails a test is removed from the copy.
            If DescComboVal = "ALL" Or MatDesc.StartsWith(DescComboVal) Then
                If CodeComboVal = "ALL" Or MatCode.StartsWith(CodeComboVal) Then
                    If ThickComboString <> "ALL" Then
                        If IsNumeric(ThickComboString) Then
                            If Not (Math.Abs(MatThick - ThickComboVal) < 0.00001) Then
                                MatCodesFilter.Rows.Remove(MatCodesRow)
                                MatCodesRowIndex -= 1
                            End If
                        Else
                            MatCodesFilter.Rows.Remove(MatCodesRow)
                            MatCodesRowIndex -= 1
                        End If
                    End If
                Else
                    MatCodesFilter.Rows.Remove(MatCodesRow)
                    MatCodesRowIndex -= 1
                End If
            Else
                MatCodesFilter.Rows.Remove(MatCodesRow)
                MatCodesRowIndex -= 1
            End If

            ' After a removal the index was dropped by one, so this step leaves it unchanged: with
            ' rows A, B, C, removing A at index 0 gives -1 then 0, where B now sits.
            MatCodesRowIndex += 1
        Next

        Dim bsMatCodesTbl = New BindingSource()
        bsMatCodesTbl.DataSource = MatCodesFilter

        gvMatCodes.DataSource = bsMatCodesTbl
        gvMatCodes.Refresh()

    End Sub


End Class
