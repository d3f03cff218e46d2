' Declares a ZALVEBEX-tagged feature algorithm and a nested rule type, importing the AutoCAD
' database and geometry namespaces under short aliases.
Imports Acdb = Autodesk.AutoCAD.DatabaseServices
Imports Acge = Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.Geometry


<AlgorithmCodeAttribute("ZALVEBEX")>
Partial Public Class FF73H
    Implements IFeatureAlgorithm

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "FF 73H"
        End Get
    End Property

    ''' <summary>
    ''' Describes one feature to match: its nominal length and width, optional thickness bounds, and
    ''' a flag tied to ZALVEBEX casegoods.
    ''' </summary>
    Public Class FeatureRule
        Public Property Name As String
        Public Property Length As Double
        Public Property Width As Double
        ''' <summary>
        ''' Both thickness bounds are nullable, so either can be left unset independently.
        ''' </summary>
        Public Property ThicknessMin As Double?
        Public Property ThicknessMax As Double?
        Public Property RequiresZALVEBEXCasegoods As Boolean
    End Class


End Class
