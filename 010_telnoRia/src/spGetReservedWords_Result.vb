' Adds only a non-nullable Long ID and a Word string to clsReturnValueBase.
Imports System

Public Class spGetReservedWords_Result
    Inherits clsReturnValueBase
    Public Property ID As Long
    Public Property Word As String

End Class
