' Declares a ZALVEBEX-tagged feature algorithm whose display name turns the class's underscores
' into a space and a slash.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class FF50_15_Divider
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "FF 50/15 Divider"
        End Get
    End Property

End Class
