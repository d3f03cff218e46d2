''' <summary>
''' Carries one layer's GUID and name as an IncLayer result row.
''' </summary>
Public Class spGetIncLayers_Result
    Inherits clsReturnValueBase

    Property IncLayerGUID As String
    Property LayerName As String
End Class
