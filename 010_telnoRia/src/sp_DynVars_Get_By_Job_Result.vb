''' <summary>
''' Has the same five fields as sp_DynVars_GetByJobAndName_Result but inherits clsReturnValueBase,
''' so the two types do not convert into each other.
''' </summary>
Public Class sp_DynVars_Get_By_Job_Result
    Inherits clsReturnValueBase

    Public Property DynGUID As String

    Public Property JobGUID As String

    Public Property DynVarName As String

    Public Property VarValue As String

    Public Property SortID As Long
End Class
