''' <summary>
''' Holds the default value of one named dynamic variable for a job GUID.
''' </summary>
Public Class spGetDefaultDynVars_Result
    Inherits clsReturnValueBase

    Property ID As Long
    Property DynGUID As String
    Property JobGUID As String
    Property DynVarName As String
    Property VarValue As String
End Class
