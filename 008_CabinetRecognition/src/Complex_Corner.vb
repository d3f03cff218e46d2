' Declares a ZALVEBEX-tagged feature algorithm with a display name and a nested record for one
' corner feature's measurements.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class Complex_Corner
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Complex Corner"
        End Get
    End Property

    ''' <summary>
    ''' Public fields hold three dimensions, four geometry counts and a Holes array, which stays
    ''' Nothing until assigned because a structure's default leaves arrays unset.
    ''' </summary>
    Public Structure CCFeat
        Public Name As String
        Public Length As Double
        Public Width As Double
        Public Depth As Double
        Public FaceCount As Integer
        Public TopEdgeCount As Integer
        Public LineCount As Integer
        Public ArcCount As Integer
        Public Holes As Double()
    End Structure
End Class
