''' <summary>
''' Holds a layer GUID, a name and a nullable Priority, plus RecordLocked, LockedBy, a nullable
''' LockedAtTimeStamp and a RowRevision byte array.
''' </summary>
Public Class sp_InsideLayers_SelectAll_Result

    Public Property InsideLayerGUID As String

    Public Property LayerName As String

    Public Property Priority As Long?

    Public Property RecordLocked As Boolean

    Public Property LockedBy As String

    Public Property LockedAtTimeStamp As Date?

    Public Property RowRevision As Byte()
End Class
