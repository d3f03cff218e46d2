Namespace SCIMSET
Partial Public Class VM
    ''' <summary>
    ''' The unit a shown length is in (RadInch / RadMetric); UnitBasedPrecisionConverter shows Metric with 2 decimals, Inch with 4.
    ''' </summary>
    Public Enum UnitMode
        Inch
        Metric
    End Enum
End Class
End Namespace
