' Declares a ZALVEBEX-tagged feature algorithm whose reported display name differs entirely from
' its class name.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class S9205247
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "W!Mk Pocket"
        End Get
    End Property

End Class
