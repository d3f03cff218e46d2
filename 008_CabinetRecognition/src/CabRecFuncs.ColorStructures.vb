' Groups plain value structures that pair layer names with ACI color indexes and RGB bytes, and
' that map drill diameters or bevel angles to colors within a tolerance; no behavior is defined
' here.
Partial Public Class CabRecFuncs

#Region "Edgebanding / Color Structures"


    Public Structure LayerNameAndColorStruc

        Dim SCIM_LayerName As String
        Dim USER_LayerName As String
        Dim USER_ColorIndex As Integer
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte

    End Structure

    'store drill hole information
    Public Structure ZalvovexDrillHoleColors
        Dim Diameter As Double
        Dim ColorIndex As Integer
        Dim Tolerance As Double
    End Structure

    'store bevel information
    Public Structure ZalvovexBevelColors
        Dim Angle As Double
        Dim ColorIndex As Integer
        Dim LayerOverride As String
        Dim Tolerance As Double
    End Structure

#End Region

End Class
