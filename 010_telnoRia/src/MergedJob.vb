''' <summary>
''' Carries a merge GUID and its name as two string properties.
''' </summary>
Public Class MergedJob
    Inherits clsReturnValueBase
    Public Property MergeGUID As String
    Public Property Mergename As String
End Class
