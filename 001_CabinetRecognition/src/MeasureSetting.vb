''' <summary>
''' Values of the AutoCAD system variable MEASUREMENT, which Settings.Measurement holds:
''' 0 for imperial drawings and 1 for metric drawings.
''' </summary>
Public Enum MeasureSetting
    Imperial = 0
    Metric = 1
End Enum
