''' <summary>
''' Wraps a list of Ardis_Export objects, which the constructor hands in whole through SetList.
''' </summary>
Public Class Ardis_Export_List
    Inherits clsBaseList(Of Ardis_Export)

    Public Sub New(ByVal psList As List(Of Ardis_Export))
        Me.SetList = psList
    End Sub

End Class
