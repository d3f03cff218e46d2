' Declares a feature algorithm tagged with the ZALVEBEX code, and reports its display name through
' IFeatureAlgorithm.Name.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class AngledOrCurved_Corner_Cutout
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Angled or Curved Corner Cutout"
        End Get
    End Property

End Class
