' Stand-in for the AutoCAD .NET API: PlottingServices. There are no plotters here: the device list holds "None" and
' a PDF writer name; settings given to the validator are stored on the PlotSettings.
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.PlottingServices

    Public Class PlotSettingsValidator
        Private Shared ReadOnly _current As New PlotSettingsValidator()
        Public Shared ReadOnly Property Current As PlotSettingsValidator
            Get
                Return _current
            End Get
        End Property
        Public Function GetPlotDeviceList() As Collections.Specialized.StringCollection
            Return New Collections.Specialized.StringCollection() From {"None", "DWG To PDF.pc3"}
        End Function
        Public Function GetPlotStyleSheetList() As Collections.Specialized.StringCollection
            Return New Collections.Specialized.StringCollection() From {"acad.ctb", "monochrome.ctb"}
        End Function
        Public Function GetCanonicalMediaNameList(ps As PlotSettings) As Collections.Specialized.StringCollection
            Return New Collections.Specialized.StringCollection() From {"ANSI_A_(8.50_x_11.00_Inches)", "ISO_A4_(210.00_x_297.00_MM)"}
        End Function
        Public Function GetLocaleMediaName(ps As PlotSettings, name As String) As String
            Return name
        End Function
        Public Sub RefreshLists(ps As PlotSettings)
        End Sub
        Public Sub SetPlotConfigurationName(ps As PlotSettings, deviceName As String, mediaName As String)
            ps.PlotConfigurationName = deviceName
            If mediaName IsNot Nothing Then ps.CanonicalMediaName = mediaName
        End Sub
        Public Sub SetCanonicalMediaName(ps As PlotSettings, mediaName As String)
            ps.CanonicalMediaName = mediaName
        End Sub
        Public Sub SetCurrentStyleSheet(ps As PlotSettings, name As String)
            ps.CurrentStyleSheet = name
        End Sub
        Public Sub SetPlotType(ps As PlotSettings, t As DatabaseServices.PlotType)
            ps.PlotType = t
        End Sub
        Public Sub SetPlotWindowArea(ps As PlotSettings, area As Extents2d)
            ps.PlotWindowArea = area
        End Sub
        Public Sub SetUseStandardScale(ps As PlotSettings, use As Boolean)
            ps.UseStandardScale = use
        End Sub
        Public Sub SetStdScaleType(ps As PlotSettings, t As StdScaleType)
            ps.StdScaleType = t
        End Sub
        Public Sub SetPlotCentered(ps As PlotSettings, centered As Boolean)
            ps.PlotCentered = centered
        End Sub
        Public Sub SetPlotRotation(ps As PlotSettings, r As PlotRotation)
            ps.PlotRotation = r
        End Sub
        Public Sub SetPlotPaperUnits(ps As PlotSettings, u As PlotPaperUnit)
            ps.PlotPaperUnits = u
        End Sub
        Public Sub SetCustomPrintScale(ps As PlotSettings, s As CustomScale)
            ps.CustomPrintScale = s
        End Sub
        Public Sub SetPlotOrigin(ps As PlotSettings, origin As Geometry.Point2d)
            ps.PlotOrigin = origin
        End Sub
        Public Sub SetZoomToPaperOnUpdate(ps As PlotSettings, zoom As Boolean)
        End Sub
        Public Sub SetPlotViewName(ps As PlotSettings, name As String)
        End Sub
    End Class

    Public Enum PlotEngineState
        Idle = 0
    End Enum
    Public Enum ProcessPlotState
        NotPlotting = 0
        ForegroundPlotting = 1
        BackgroundPlotting = 2
    End Enum
    Public NotInheritable Class PlotFactory
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property ProcessPlotState As ProcessPlotState
            Get
                Return ProcessPlotState.NotPlotting
            End Get
        End Property
    End Class

End Namespace
