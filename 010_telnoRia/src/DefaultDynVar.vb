''' <summary>
''' Holds an ID, two GUID strings, a name and a value, and its overridden VerifyNullValues turns
''' each of the four strings that is Nothing into an empty string, leaving ID as set.
''' </summary>
Public Class DefaultDynVar
    Inherits clsReturnValueBase

    Public Property ID As Long
    Public Property DynGUID As String
    Public Property JobGUID As String
    Public Property DynVarName As String
    Public Property VarValue As String

    Public Overrides Sub VerifyNullValues()
        If DynGUID Is Nothing Then DynGUID = ""         ';#FLDCONSTNULL
        If JobGUID Is Nothing Then JobGUID = ""         ';#FLDCONSTNULL
        If DynVarName Is Nothing Then DynVarName = ""   ';#FLDCONSTNULL
        If VarValue Is Nothing Then VarValue = ""       ';#FLDCONSTNULL
    End Sub
End Class
