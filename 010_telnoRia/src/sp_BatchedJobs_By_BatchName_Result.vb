''' <summary>
''' Plain data holder pairing a batch GUID string with a batch name.
''' </summary>
Public Class sp_BatchedJobs_By_BatchName_Result

    Public Property BatchGUID As String

    Public Property BatchName As String
End Class
