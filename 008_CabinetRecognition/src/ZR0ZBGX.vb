' Declares a ZALVEBEX-tagged feature algorithm whose display name is exactly its class name.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class ZR0ZBGX
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "ZR0ZBGX"
        End Get
    End Property


End Class
