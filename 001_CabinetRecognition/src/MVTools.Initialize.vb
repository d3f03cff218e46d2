Partial Public Class MVTools

    ''' <summary>
    ''' Points the exporter at the active drawing and at the recognizer whose parts it writes, as
    ''' MV_ExportToXML needs before it runs.
    ''' </summary>
    Public Sub Initialize(ByVal Recognizer As CabRec)
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        DB = DWG.Database
        ED = DWG.Editor
        CabRecognition = Recognizer
        If Recognizer.StockNames IsNot Nothing Then StockNames = Recognizer.StockNames
    End Sub

End Class
