''' <summary>
''' Has the same two fields as sp_ExcLayer_SelectAll_Result but is a separate, unrelated type.
''' </summary>
Public Class sp_ExcLayer_SelectRow_Result

    Public Property ExcLayerGUID As String

    Public Property LayerName As String
End Class
