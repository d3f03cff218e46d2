''' <summary>
''' Pairs a batch GUID with its batch name in one result row.
''' </summary>
Public Class spGetBatchedJobs_Result
    Inherits clsReturnValueBase

    Property BatchGUID As String
    Property BatchName As String
End Class
