''' <summary>
''' Holds one layer's GUID, name, optional priority, lock owner, lock time and row revision; unlike
''' the other result classes here it does not inherit clsReturnValueBase.
''' </summary>
Public Class spGetInsideLayers_Result

    Property InsideLayerGUID As String
    Property LayerName As String
    Property Priority As Nullable(Of Long)
    Property RecordLocked As Boolean
    Property LockedBy As String
    Property LockedAtTimeStamp As Nullable(Of DateTime)
    Property RowRevision As Byte()
End Class
