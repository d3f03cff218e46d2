''' <summary>
''' Carries one record of five string fields and a Long SortID, adding them to whatever
''' clsReturnValueBase provides.
''' </summary>
Public Class spGetTagVars_Result
    Inherits clsReturnValueBase

    Public Property TaggedVarGUID As String

    Public Property PartGUId As String

    Public Property VarName As String

    Public Property VarValue As String

    Public Property VarFormula As String

    Public Property SortID As Long
End Class
