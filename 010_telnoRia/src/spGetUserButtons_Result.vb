''' <summary>
''' Adds a Long ButtonsID plus description and path strings to clsReturnValueBase.
''' </summary>
Public Class spGetUserButtons_Result
    Inherits clsReturnValueBase

    Public Property ButtonsID As Long

    Public Property description As String

    Public Property path As String
End Class
