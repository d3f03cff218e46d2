' Declares a feature algorithm tagged HMIPM rather than ZALVEBEX, whose display name replaces each
' underscore with a space.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports ACSMCOMPONENTS25Lib

<AlgorithmCodeAttribute("HMIPM")>
Partial Public Class Saw_Groove_With_Gap
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Saw Groove With Gap"
        End Get
    End Property

End Class
