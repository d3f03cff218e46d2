Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class SpecialFeatures

    Public Property IsGroove() As Boolean

    ''' <summary>
    ''' The ZALVEBEX Narnia notch: runs the Narnia_Notch recognizer on the solid inside its own
    ''' transaction on the active drawing, like the other detectors here. The outline it finds is
    ''' added to model space and to Features, and completed is set once the notch is recognized.
    ''' </summary>
    Private Sub CreateZALVEBEXNarniaNotch(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        Trans = DB.TransactionManager.StartTransaction
        Try
            Dim acad As New AutoCADContext With {.Features = Features, .Document = DWG, .Database = DB,
                                                 .Editor = DWG.Editor, .Transaction = Trans, .Units = Units}
            Dim ctx As New FeatureContext With {.Solc = solt, .TopZ = topZ, .BotZ = botZ, .MaxPt = maxPt, .MinPt = minPt,
                                                .SolExtents = solextents, .Mat = mat, .Completed = completed,
                                                .CutPlaneLayerName = "", .IsGroove = IsGroove}
            Dim notch As New Narnia_Notch(acad)
            If notch.CanExecute(ctx) Then notch.Execute(ctx)
            completed = ctx.Completed
            Trans.Commit()
        Finally
            Trans.Dispose()
        End Try
        End Using
    End Sub

End Class
