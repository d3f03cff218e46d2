' Declares a ZALVEBEX-tagged feature algorithm and reports "Double Drill" as its name, splitting
' the class name into two words.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class DoubleDrill
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Double Drill"
        End Get
    End Property

End Class
