''' <summary>
''' Holds a material type's GUID and name as strings; VerifyNullValues turns either one that is
''' Nothing into an empty string.
''' </summary>
Public Class MaterialType
    Inherits clsReturnValueBase
    Public Property MaterialTypeGUID As String
    Public Property MaterialTypeName As String
    Public Shadows Sub VerifyNullValues()
        If MaterialTypeGUID Is Nothing Then MaterialTypeGUID = ""
        If MaterialTypeName Is Nothing Then MaterialTypeName = ""
    End Sub
End Class
