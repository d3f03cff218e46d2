' Maps an enum-valued source to a Boolean target by comparing string forms. On the way back, it
' turns True into the enum member named by the converter parameter.
Imports System.Windows.Data

Namespace SCIMSET
Public Class EnumToBooleanConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' For example, value Metric with parameter "Metric" gives True, and any other member gives
        ' False.
        Return value.ToString = parameter.ToString
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        If CBool(value) = True Then
            Return [Enum].Parse(targetType, parameter.ToString())
        Else
            ' False leaves the source unchanged.
            Return Binding.DoNothing
        End If
    End Function
End Class
End Namespace
