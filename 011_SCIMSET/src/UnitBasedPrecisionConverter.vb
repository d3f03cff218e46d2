' Formats a number for display with a precision chosen by a unit mode, and parses edited text back
' into the number. Convert takes the number from values(0) and the mode from values(1).
' ConvertBack produces a value only for the first source and leaves the mode untouched.
Imports System.Windows.Data

Namespace SCIMSET
Public Class UnitBasedPrecisionConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Too few inputs, or a first value that is not numeric, leave the target unchanged.
        If values Is Nothing OrElse values.Length < 2 Then
            Return Binding.DoNothing
        End If
        Dim numericValue As Double
        If Not Double.TryParse(values(0)?.ToString(), numericValue) Then
            Return Binding.DoNothing
        End If
        Dim mode As VM.UnitMode
        If Not [Enum].TryParse(values(1)?.ToString(), mode) Then
            Return numericValue.ToString()  ' fallback
        End If
        ' Metric gives two decimals and any other mode gives four, so 1.23456 shows as 1.23 or
        ' 1.2346.
        Dim format = If(mode = VM.UnitMode.Metric, "F2", "F4")
        Return numericValue.ToString(format, culture)
    End Function
    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Dim parsed As Double
        ' Group separators of the given culture are accepted, so "1,234.5" under en-US yields
        ' 1234.5. Text that cannot be parsed writes nothing back.
        If Double.TryParse(value.ToString(), System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, culture, parsed) Then
            Return New Object() {parsed, Binding.DoNothing}
        Else
            Return New Object() {Binding.DoNothing, Binding.DoNothing}
        End If
    End Function
End Class
End Namespace
