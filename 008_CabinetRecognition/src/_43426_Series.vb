' Declares a ZALVEBEX-tagged feature algorithm; the class needs a leading underscore because a VB
' identifier cannot start with a digit, and Name drops it.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices

<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class _43426_Series
    Implements IFeatureAlgorithm
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "43426 Series"
        End Get
    End Property

    ''' <summary>
    ''' Inside a Structure, Dim declares Public fields, so these behave like the public fields of
    ''' the other feature records: dimensions, radius and four geometry counts.
    ''' </summary>
    Public Structure Series43426
        Dim Name As String
        Dim Length As Double
        Dim Width As Double
        Dim Radius As Double
        Dim FaceCount As Integer
        Dim TopEdgeCount As Integer
        Dim LineCount As Integer
        Dim ArcCount As Integer
    End Structure

End Class
