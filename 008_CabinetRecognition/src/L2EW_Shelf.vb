' Declares a ZALVEBEX-tagged feature algorithm whose display name drops the underscore, importing
' AutoCAD editor, application and component namespaces.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Attributes
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports ACSMCOMPONENTS25Lib

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class L2EW_Shelf
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "L2EW Shelf"
        End Get
    End Property

End Class
