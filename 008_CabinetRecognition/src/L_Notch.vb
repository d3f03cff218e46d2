' Declares a ZALVEBEX-tagged feature algorithm whose display name writes the underscore as a
' hyphen.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class L_Notch
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "L-Notch"
        End Get
    End Property

End Class
