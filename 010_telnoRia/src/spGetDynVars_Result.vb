''' <summary>
''' Holds one named dynamic variable's value for a job, with a numeric SortID.
''' </summary>
Public Class spGetDynVars_Result
    Inherits clsReturnValueBase

    Property DynGUID As String
    Property JobGUID As String
    Property DynVarName As String
    Property VarValue As String
    Property SortID As Long
End Class
