''' <summary>
''' Pairs a numeric list ID with a merge GUID and a job GUID.
''' </summary>
Public Class MergeList
    Inherits clsReturnValueBase
    Public Property ListID As Long
    Public Property MergeGUID As String
    Public Property JobGUID As String
End Class
