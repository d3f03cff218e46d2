' Declares a ZALVEBEX-tagged feature algorithm named "Open Keyhole", importing AutoCAD runtime,
' editor, application and component namespaces.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Attributes
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports ACSMCOMPONENTS25Lib


<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class OpenKeyhole
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Open Keyhole"
        End Get
    End Property

End Class
