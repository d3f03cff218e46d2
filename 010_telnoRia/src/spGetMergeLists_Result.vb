''' <summary>
''' Plain record on clsReturnValueBase pairing a Long ListID with MergeGUID and JobGUID text.
''' </summary>
Public Class spGetMergeLists_Result : Inherits clsReturnValueBase
    Public Property ListID As Long
    Public Property MergeGUID As String
    Public Property JobGUID As String
End Class
