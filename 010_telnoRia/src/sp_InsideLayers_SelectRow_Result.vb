''' <summary>
''' Holds only the first three fields of sp_InsideLayers_SelectAll_Result, without its lock and
''' RowRevision fields.
''' </summary>
Public Class sp_InsideLayers_SelectRow_Result

    Public Property InsideLayerGUID As String

    Public Property LayerName As String

    Public Property Priority As Long?
End Class
