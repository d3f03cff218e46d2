' Declares a ZALVEBEX-tagged feature algorithm whose display name is the class name with a space.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class Shelf_Pocket
    Implements IFeatureAlgorithm
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Shelf Pocket"
        End Get
    End Property

End Class
