' Stand-in for the Infragistics WinForms API: UltraLabel as a plain WinForms Label that shows
' its Appearance (back colour, bold and size of the font, text alignment).
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label

        Private _Appearance As Infragistics.Win.Appearance

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                Return _Appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                ' The label takes these settings only when a whole Appearance is assigned; in
                ' Infragistics the label always has an Appearance and shows later changes to it.
                _Appearance = value
                If value Is Nothing Then Return
                If Not value.BackColor.IsEmpty Then Me.BackColor = value.BackColor
                Dim style As FontStyle = If(String.Equals(value.FontData.BoldAsString, "True", StringComparison.OrdinalIgnoreCase), FontStyle.Bold, FontStyle.Regular)
                Dim size As Single = If(value.FontData.SizeInPoints > 0, value.FontData.SizeInPoints, Me.Font.SizeInPoints)
                Me.Font = New Font(Me.Font.FontFamily, size, style)
                Me.TextAlign = ToContentAlignment(value.TextHAlignAsString, value.TextVAlignAsString)
            End Set
        End Property

        Private Shared Function ToContentAlignment(h As String, v As String) As ContentAlignment
            Dim col As Integer = If(String.Equals(h, "Center", StringComparison.OrdinalIgnoreCase), 1, If(String.Equals(h, "Right", StringComparison.OrdinalIgnoreCase), 2, 0))
            Dim row As Integer = If(String.Equals(v, "Middle", StringComparison.OrdinalIgnoreCase), 1, If(String.Equals(v, "Bottom", StringComparison.OrdinalIgnoreCase), 2, 0))
            Dim all As ContentAlignment() = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                                             ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                                             ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
            Return all(row * 3 + col)
        End Function

    End Class

End Namespace
