''' <summary>
''' Plain holder of a layer GUID string and a layer name.
''' </summary>
Public Class sp_ExcLayer_SelectAll_Result

    Public Property ExcLayerGUID As String

    Public Property LayerName As String
End Class
