<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSymSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.txtTopAppear = New System.Windows.Forms.TextBox()
        Me.txtXAxisAppear = New System.Windows.Forms.TextBox()
        Me.chkUseAppear = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstDwgs = New System.Windows.Forms.ComboBox()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.txtAppearDesc = New System.Windows.Forms.TextBox()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.txtAppearName = New System.Windows.Forms.TextBox()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lblSymType = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lstAlignment = New System.Windows.Forms.ComboBox()
        Me.lstLocation = New System.Windows.Forms.ComboBox()
        Me.lstStyle = New System.Windows.Forms.ComboBox()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.chkUseText = New System.Windows.Forms.CheckBox()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.chkTextureOption = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtExtendedNestLayer = New System.Windows.Forms.TextBox()
        Me.lbl15 = New System.Windows.Forms.Label()
        Me.chkUseNestOpt = New System.Windows.Forms.CheckBox()
        Me.lbl14 = New System.Windows.Forms.Label()
        Me.chkSideDetection = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(12, 29)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(132, 20)
        Me.lbl2.TabIndex = 2
        Me.lbl2.Text = "Top Symbol Appearance"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(12, 55)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(144, 20)
        Me.lbl3.TabIndex = 3
        Me.lbl3.Text = "X-Axis Symbol Appearance"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTopAppear
        '
        Me.txtTopAppear.Location = New System.Drawing.Point(150, 29)
        Me.txtTopAppear.Name = "txtTopAppear"
        Me.txtTopAppear.Size = New System.Drawing.Size(212, 20)
        Me.txtTopAppear.TabIndex = 4
        '
        'txtXAxisAppear
        '
        Me.txtXAxisAppear.Location = New System.Drawing.Point(150, 55)
        Me.txtXAxisAppear.Name = "txtXAxisAppear"
        Me.txtXAxisAppear.Size = New System.Drawing.Size(212, 20)
        Me.txtXAxisAppear.TabIndex = 5
        '
        'chkUseAppear
        '
        Me.chkUseAppear.AutoSize = True
        Me.chkUseAppear.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseAppear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAppear.Location = New System.Drawing.Point(15, 9)
        Me.chkUseAppear.Name = "chkUseAppear"
        Me.chkUseAppear.Size = New System.Drawing.Size(238, 17)
        Me.chkUseAppear.TabIndex = 6
        Me.chkUseAppear.Text = "Use Appearance/Symbol Recognition"
        Me.chkUseAppear.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lstDwgs)
        Me.Panel1.Controls.Add(Me.txtOffset)
        Me.Panel1.Controls.Add(Me.lbl8)
        Me.Panel1.Controls.Add(Me.txtAppearDesc)
        Me.Panel1.Controls.Add(Me.lbl7)
        Me.Panel1.Controls.Add(Me.txtAppearName)
        Me.Panel1.Controls.Add(Me.lbl6)
        Me.Panel1.Controls.Add(Me.lblSymType)
        Me.Panel1.Controls.Add(Me.lbl5)
        Me.Panel1.Controls.Add(Me.lbl4)
        Me.Panel1.Location = New System.Drawing.Point(15, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(347, 135)
        Me.Panel1.TabIndex = 7
        '
        'lstDwgs
        '
        Me.lstDwgs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstDwgs.FormattingEnabled = True
        Me.lstDwgs.Location = New System.Drawing.Point(81, 17)
        Me.lstDwgs.Name = "lstDwgs"
        Me.lstDwgs.Size = New System.Drawing.Size(184, 21)
        Me.lstDwgs.TabIndex = 10
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(71, 96)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(82, 20)
        Me.txtOffset.TabIndex = 9
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.Location = New System.Drawing.Point(3, 99)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(35, 13)
        Me.lbl8.TabIndex = 8
        Me.lbl8.Text = "Offset"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAppearDesc
        '
        Me.txtAppearDesc.Location = New System.Drawing.Point(71, 70)
        Me.txtAppearDesc.Name = "txtAppearDesc"
        Me.txtAppearDesc.Size = New System.Drawing.Size(271, 20)
        Me.txtAppearDesc.TabIndex = 7
        '
        'lbl7
        '
        Me.lbl7.AutoSize = True
        Me.lbl7.Location = New System.Drawing.Point(3, 73)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(60, 13)
        Me.lbl7.TabIndex = 6
        Me.lbl7.Text = "Description"
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAppearName
        '
        Me.txtAppearName.Location = New System.Drawing.Point(126, 44)
        Me.txtAppearName.Name = "txtAppearName"
        Me.txtAppearName.Size = New System.Drawing.Size(216, 20)
        Me.txtAppearName.TabIndex = 5
        '
        'lbl6
        '
        Me.lbl6.AutoSize = True
        Me.lbl6.Location = New System.Drawing.Point(3, 47)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(117, 13)
        Me.lbl6.TabIndex = 4
        Me.lbl6.Text = "Edgeband Appearance"
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSymType
        '
        Me.lblSymType.AutoSize = True
        Me.lblSymType.Location = New System.Drawing.Point(271, 21)
        Me.lblSymType.Name = "lblSymType"
        Me.lblSymType.Size = New System.Drawing.Size(64, 13)
        Me.lblSymType.TabIndex = 3
        Me.lblSymType.Text = "Single Edge"
        Me.lblSymType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.Location = New System.Drawing.Point(3, 21)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(72, 13)
        Me.lbl5.TabIndex = 2
        Me.lbl5.Text = "Symbol Name"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Location = New System.Drawing.Point(116, 0)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(129, 13)
        Me.lbl4.TabIndex = 0
        Me.lbl4.Text = "EdgeBand Definitions"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lstAlignment)
        Me.Panel2.Controls.Add(Me.lstLocation)
        Me.Panel2.Controls.Add(Me.lstStyle)
        Me.Panel2.Controls.Add(Me.lbl13)
        Me.Panel2.Controls.Add(Me.lbl12)
        Me.Panel2.Controls.Add(Me.lbl11)
        Me.Panel2.Controls.Add(Me.txtHeight)
        Me.Panel2.Controls.Add(Me.lbl10)
        Me.Panel2.Controls.Add(Me.chkUseText)
        Me.Panel2.Controls.Add(Me.lbl9)
        Me.Panel2.Location = New System.Drawing.Point(15, 251)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(347, 165)
        Me.Panel2.TabIndex = 8
        '
        'lstAlignment
        '
        Me.lstAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstAlignment.FormattingEnabled = True
        Me.lstAlignment.Location = New System.Drawing.Point(86, 134)
        Me.lstAlignment.Name = "lstAlignment"
        Me.lstAlignment.Size = New System.Drawing.Size(179, 21)
        Me.lstAlignment.TabIndex = 20
        '
        'lstLocation
        '
        Me.lstLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLocation.FormattingEnabled = True
        Me.lstLocation.Location = New System.Drawing.Point(86, 107)
        Me.lstLocation.Name = "lstLocation"
        Me.lstLocation.Size = New System.Drawing.Size(179, 21)
        Me.lstLocation.TabIndex = 19
        '
        'lstStyle
        '
        Me.lstStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstStyle.FormattingEnabled = True
        Me.lstStyle.Location = New System.Drawing.Point(86, 80)
        Me.lstStyle.Name = "lstStyle"
        Me.lstStyle.Size = New System.Drawing.Size(179, 21)
        Me.lstStyle.TabIndex = 18
        '
        'lbl13
        '
        Me.lbl13.AutoSize = True
        Me.lbl13.Location = New System.Drawing.Point(3, 137)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Size = New System.Drawing.Size(77, 13)
        Me.lbl13.TabIndex = 17
        Me.lbl13.Text = "Text Alignment"
        Me.lbl13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl12
        '
        Me.lbl12.AutoSize = True
        Me.lbl12.Location = New System.Drawing.Point(3, 110)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(72, 13)
        Me.lbl12.TabIndex = 15
        Me.lbl12.Text = "Text Location"
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl11
        '
        Me.lbl11.AutoSize = True
        Me.lbl11.Location = New System.Drawing.Point(3, 83)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(54, 13)
        Me.lbl11.TabIndex = 13
        Me.lbl11.Text = "Text Style"
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(86, 50)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(82, 20)
        Me.txtHeight.TabIndex = 11
        '
        'lbl10
        '
        Me.lbl10.AutoSize = True
        Me.lbl10.Location = New System.Drawing.Point(3, 53)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(62, 13)
        Me.lbl10.TabIndex = 10
        Me.lbl10.Text = "Text Height"
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseText
        '
        Me.chkUseText.AutoSize = True
        Me.chkUseText.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseText.Location = New System.Drawing.Point(6, 24)
        Me.chkUseText.Name = "chkUseText"
        Me.chkUseText.Size = New System.Drawing.Size(259, 17)
        Me.chkUseText.TabIndex = 7
        Me.chkUseText.Text = "Display Edgeband Description in Drawing as Text"
        Me.chkUseText.UseVisualStyleBackColor = True
        '
        'lbl9
        '
        Me.lbl9.AutoSize = True
        Me.lbl9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl9.Location = New System.Drawing.Point(68, -1)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(220, 13)
        Me.lbl9.TabIndex = 1
        Me.lbl9.Text = "Export Drawing Option for Edgebands"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(190, 540)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 25)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(65, 540)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 25)
        Me.btnOk.TabIndex = 25
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'chkTextureOption
        '
        Me.chkTextureOption.AutoSize = True
        Me.chkTextureOption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTextureOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextureOption.Location = New System.Drawing.Point(15, 81)
        Me.chkTextureOption.Name = "chkTextureOption"
        Me.chkTextureOption.Size = New System.Drawing.Size(184, 17)
        Me.chkTextureOption.TabIndex = 27
        Me.chkTextureOption.Text = "Use texture angle as X-Axis angle"
        Me.chkTextureOption.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.txtExtendedNestLayer)
        Me.Panel3.Controls.Add(Me.lbl15)
        Me.Panel3.Controls.Add(Me.chkUseNestOpt)
        Me.Panel3.Controls.Add(Me.lbl14)
        Me.Panel3.Location = New System.Drawing.Point(15, 422)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(347, 84)
        Me.Panel3.TabIndex = 28
        '
        'txtExtendedNestLayer
        '
        Me.txtExtendedNestLayer.Location = New System.Drawing.Point(126, 50)
        Me.txtExtendedNestLayer.Name = "txtExtendedNestLayer"
        Me.txtExtendedNestLayer.Size = New System.Drawing.Size(216, 20)
        Me.txtExtendedNestLayer.TabIndex = 10
        '
        'lbl15
        '
        Me.lbl15.AutoSize = True
        Me.lbl15.Location = New System.Drawing.Point(3, 53)
        Me.lbl15.Name = "lbl15"
        Me.lbl15.Size = New System.Drawing.Size(106, 13)
        Me.lbl15.TabIndex = 9
        Me.lbl15.Text = "Extended Nest Layer"
        Me.lbl15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseNestOpt
        '
        Me.chkUseNestOpt.AutoSize = True
        Me.chkUseNestOpt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseNestOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseNestOpt.Location = New System.Drawing.Point(6, 27)
        Me.chkUseNestOpt.Name = "chkUseNestOpt"
        Me.chkUseNestOpt.Size = New System.Drawing.Size(171, 17)
        Me.chkUseNestOpt.TabIndex = 8
        Me.chkUseNestOpt.Text = "Apply Extended Nested Shape"
        Me.chkUseNestOpt.UseVisualStyleBackColor = True
        '
        'lbl14
        '
        Me.lbl14.AutoSize = True
        Me.lbl14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl14.Location = New System.Drawing.Point(89, 0)
        Me.lbl14.Name = "lbl14"
        Me.lbl14.Size = New System.Drawing.Size(148, 13)
        Me.lbl14.TabIndex = 2
        Me.lbl14.Text = "Extended Nesting Option"
        '
        'chkSideDetection
        '
        Me.chkSideDetection.AutoSize = True
        Me.chkSideDetection.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSideDetection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSideDetection.Location = New System.Drawing.Point(15, 512)
        Me.chkSideDetection.Name = "chkSideDetection"
        Me.chkSideDetection.Size = New System.Drawing.Size(136, 17)
        Me.chkSideDetection.TabIndex = 29
        Me.chkSideDetection.Text = "Use Side Detection"
        Me.chkSideDetection.UseVisualStyleBackColor = True
        '
        'frmSymSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 568)
        Me.Controls.Add(Me.chkSideDetection)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.chkTextureOption)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkUseAppear)
        Me.Controls.Add(Me.txtXAxisAppear)
        Me.Controls.Add(Me.txtTopAppear)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSymSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Appearance/Symbol Settings"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents txtTopAppear As System.Windows.Forms.TextBox
    Friend WithEvents txtXAxisAppear As System.Windows.Forms.TextBox
    Friend WithEvents chkUseAppear As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents txtAppearDesc As System.Windows.Forms.TextBox
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents txtAppearName As System.Windows.Forms.TextBox
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lblSymType As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents chkUseText As System.Windows.Forms.CheckBox
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lstDwgs As System.Windows.Forms.ComboBox
    Friend WithEvents lstAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lstLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lstStyle As System.Windows.Forms.ComboBox
    Friend WithEvents chkTextureOption As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtExtendedNestLayer As System.Windows.Forms.TextBox
    Friend WithEvents lbl15 As System.Windows.Forms.Label
    Friend WithEvents chkUseNestOpt As System.Windows.Forms.CheckBox
    Friend WithEvents lbl14 As System.Windows.Forms.Label
    Friend WithEvents chkSideDetection As System.Windows.Forms.CheckBox
End Class
