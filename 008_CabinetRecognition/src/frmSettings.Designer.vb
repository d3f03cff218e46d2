<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblTitle As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnImport As Button
    Friend WithEvents btnExport As Button
    Friend WithEvents lbl8 As Label
    Friend WithEvents lbl7 As Label
    Friend WithEvents lbl6 As Label
    Friend WithEvents lbl5 As Label
    Friend WithEvents lbl4 As Label
    Friend WithEvents lbl3 As Label
    Friend WithEvents lbl2 As Label
    Friend WithEvents lbl10 As Label
    Friend WithEvents lbl9 As Label
    Friend WithEvents txt10 As TextBox
    Friend WithEvents txt9 As TextBox
    Friend WithEvents txt8 As TextBox
    Friend WithEvents txt7 As TextBox
    Friend WithEvents txt6 As TextBox
    Friend WithEvents txt5 As TextBox
    Friend WithEvents txt4 As TextBox
    Friend WithEvents txt3 As TextBox
    Friend WithEvents txt2 As TextBox
    Friend WithEvents txt1 As TextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txt20 As TextBox
    Friend WithEvents txt19 As TextBox
    Friend WithEvents txt18 As TextBox
    Friend WithEvents txt17 As TextBox
    Friend WithEvents txt16 As TextBox
    Friend WithEvents txt15 As TextBox
    Friend WithEvents txt14 As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents lbl20 As Label
    Friend WithEvents lbl19 As Label
    Friend WithEvents lbl18 As Label
    Friend WithEvents lbl17 As Label
    Friend WithEvents lbl16 As Label
    Friend WithEvents lbl15 As Label
    Friend WithEvents lbl14 As Label
    Friend WithEvents btnApply As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents lblUnits As Label
    Friend WithEvents txt21 As TextBox
    Friend WithEvents lbl21 As Label
    Friend WithEvents lbl22 As Label
    Friend WithEvents txt22 As TextBox
    Friend WithEvents lbl25 As Label
    Friend WithEvents lbl23 As Label
    Friend WithEvents txt25 As TextBox
    Friend WithEvents txt23 As TextBox
    Friend WithEvents txt24 As TextBox
    Friend WithEvents lbl24 As Label
    Friend WithEvents lbl27 As Label
    Friend WithEvents txt27 As TextBox
    Friend WithEvents txt26 As TextBox
    Friend WithEvents lbl26 As Label
    Friend WithEvents lbl28 As Label
    Friend WithEvents txt28 As TextBox
    Friend WithEvents lbl29 As Label
    Friend WithEvents txt29 As TextBox
    Friend WithEvents chkBox1 As CheckBox
    Friend WithEvents lbl30 As Label
    Friend WithEvents btnAppearRec As Button
    Friend WithEvents txt31 As TextBox
    Friend WithEvents lbl31 As Label
    Friend WithEvents lbl11 As Label
    Friend WithEvents txt11 As TextBox
    Friend WithEvents txt32 As TextBox
    Friend WithEvents lbl32 As Label
    Friend WithEvents txt33 As TextBox
    Friend WithEvents lbl33 As Label
    Friend WithEvents lbl12 As Label
    Friend WithEvents txt12 As TextBox
    Friend WithEvents txt34 As TextBox
    Friend WithEvents lbl34 As Label
    Friend WithEvents txt35 As TextBox
    Friend WithEvents lbl35 As Label
    Friend WithEvents lbl13 As Label
    Friend WithEvents txt13 As TextBox
End Class
