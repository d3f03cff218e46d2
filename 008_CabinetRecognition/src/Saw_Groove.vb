Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports ACSMCOMPONENTS25Lib

<AlgorithmCodeAttribute("HMIPM")>
Partial Public Class Saw_Groove
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Tagged HMIPM rather than ZALVEBEX. The reported name uses a space for the underscore.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Saw Groove"
        End Get
    End Property

End Class
