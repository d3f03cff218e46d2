Imports Acdb = Autodesk.AutoCAD.DatabaseServices
Imports Acge = Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Imports Autodesk.AutoCAD.EditorInput

Imports ACSMCOMPONENTS25Lib


<AlgorithmCodeAttribute("HMIPM")>
Partial Public Class Rafix
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Tagged HMIPM, unlike the ZALVEBEX classes, so it is grouped under the other algorithm code.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Rafix"
        End Get
    End Property

End Class
