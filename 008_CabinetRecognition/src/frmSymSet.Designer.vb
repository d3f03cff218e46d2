<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSymSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl2 As Label
    Friend WithEvents lbl3 As Label
    Friend WithEvents txtTopAppear As TextBox
    Friend WithEvents txtXAxisAppear As TextBox
    Friend WithEvents chkUseAppear As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtOffset As TextBox
    Friend WithEvents lbl8 As Label
    Friend WithEvents txtAppearDesc As TextBox
    Friend WithEvents lbl7 As Label
    Friend WithEvents txtAppearName As TextBox
    Friend WithEvents lbl6 As Label
    Friend WithEvents lblSymType As Label
    Friend WithEvents lbl5 As Label
    Friend WithEvents lbl4 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lbl9 As Label
    Friend WithEvents chkUseText As CheckBox
    Friend WithEvents lbl13 As Label
    Friend WithEvents lbl12 As Label
    Friend WithEvents lbl11 As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents lbl10 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents lstDwgs As ComboBox
    Friend WithEvents lstAlignment As ComboBox
    Friend WithEvents lstLocation As ComboBox
    Friend WithEvents lstStyle As ComboBox
    Friend WithEvents chkTextureOption As CheckBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txtExtendedNestLayer As TextBox
    Friend WithEvents lbl15 As Label
    Friend WithEvents chkUseNestOpt As CheckBox
    Friend WithEvents lbl14 As Label
    Friend WithEvents chkSideDetection As CheckBox
End Class
