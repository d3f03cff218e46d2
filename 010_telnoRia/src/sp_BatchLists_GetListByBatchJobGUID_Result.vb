''' <summary>
''' Plain data holder pairing a Long BatchID with batch and job GUID strings.
''' </summary>
Public Class sp_BatchLists_GetListByBatchJobGUID_Result

    Public Property BatchID As Long

    Public Property BatchGUID As String

    Public Property JobGUID As String
End Class
