''' <summary>
''' Holds one named configuration record as auto-implemented properties with no logic of its own:
''' on/off flags for each label kind and the border, image output settings (DPI, format), print
''' settings (printer, resolution), a template string for each label kind and a part-label naming
''' scheme, all starting as Nothing, False or 0 until a caller sets them.
''' </summary>
Public Class sp_SelectConfigByName_Result

    Public Property PrimGUID As String
    Public Property SingleLabelEnabled As Boolean
    Public Property SheetLabelEnabled As Boolean
    Public Property PartLabelEnabled As Boolean
    Public Property ScrapLabelEnabled As Boolean
    Public Property MaterialLabelEnabled As Boolean
    Public Property JobLabelEnabled As Boolean
    Public Property NcCodeLabelEnabled As Boolean
    Public Property BorderEnabled As Boolean
    Public Property LabelImage As Boolean
    Public Property LabelImageDPI As Integer
    Public Property LabelPrint As Boolean
    Public Property LabelPrinter As String
    Public Property LabelPrinterResolution As String
    Public Property SheetLabelTemplate As String
    Public Property NCCodeLabelTemplate As String
    Public Property MaterialLabelTemplate As String
    Public Property JobLabelTemplate As String
    Public Property ScrapLabelTemplate As String
    Public Property PartLabelTemplate As String
    Public Property PartLabelNamingScheme As String
    Public Property ImageFormat As String
    Public Property Name As String


End Class
