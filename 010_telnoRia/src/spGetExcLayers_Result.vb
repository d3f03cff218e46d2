''' <summary>
''' Carries one layer's GUID and name as an ExcLayer result row.
''' </summary>
Public Class spGetExcLayers_Result
    Inherits clsReturnValueBase

    Property ExcLayerGUID As String
    Property LayerName As String
End Class
