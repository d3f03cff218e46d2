Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Runtime
Imports ACSMCOMPONENTS25Lib
<AlgorithmCodeAttribute("HMIPM")>
Partial Public Class Race_Profile
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Tagged HMIPM rather than ZALVEBEX. The reported name uses a space where the class name has
    ''' an underscore.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Race Profile"
        End Get
    End Property

End Class
