' Declares a ZALVEBEX-tagged feature algorithm whose display name keeps the class name's leading
' underscore.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class _1BCTF5
    Implements IFeatureAlgorithm
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "_1BCTF5"
        End Get
    End Property

End Class
