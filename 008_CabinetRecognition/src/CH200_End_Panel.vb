' Declares a ZALVEBEX-tagged feature algorithm whose Name replaces the class's underscores with
' spaces for display.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class CH200_End_Panel
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "CH200 End Panel"
        End Get
    End Property

End Class
