''' <summary>
''' Plain record on clsReturnValueBase whose Priority is Nullable(Of Long), so Nothing stays
''' distinct from zero.
''' </summary>
Public Class spGetOutsideLayers_Result : Inherits clsReturnValueBase
    Public Property OutsideLayerGUID As String
    Public Property LayerName As String
    Public Property Priority As Nullable(Of Long)
End Class
