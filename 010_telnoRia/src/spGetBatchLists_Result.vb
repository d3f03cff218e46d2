''' <summary>
''' Links a batch, by numeric ID and GUID, to one job GUID.
''' </summary>
Public Class spGetBatchLists_Result
    Inherits clsReturnValueBase

    Property BatchID As Long
    Property BatchGUID As String
    Property JobGUID As String
End Class
