''' <summary>
''' Plain holder of four string fields and a Long SortID, with no base class.
''' </summary>
Public Class sp_DynVars_GetByJobAndName_Result

    Public Property DynGUID As String

    Public Property JobGUID As String

    Public Property DynVarName As String

    Public Property VarValue As String

    Public Property SortID As Long
End Class
