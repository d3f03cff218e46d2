''' <summary>
''' Plain record on clsReturnValueBase holding a MergeGUID string and its Mergename.
''' </summary>
Public Class spGetMergedJobs_Result : Inherits clsReturnValueBase
    Public Property MergeGUID As String
    Public Property Mergename As String
End Class
