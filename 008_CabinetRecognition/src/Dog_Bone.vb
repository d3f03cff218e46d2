' Declares a ZALVEBEX-tagged feature algorithm whose display name swaps the class's underscore for
' a space.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class Dog_Bone
    Implements IFeatureAlgorithm
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Dog Bone"
        End Get
    End Property

End Class
