Imports SolidEdgeCommunity.AddIn

''' <summary>
''' The add-in's entry class: Solid Edge loads it, and it adds the ribbon whose buttons Ribbon2d handles.
''' </summary>
Public Class SolidCIMAddIn
    Inherits SolidEdgeAddIn

    Public Overrides Sub OnCreateRibbon(controller As RibbonController, firstTime As Boolean)
        controller.Add(Of Ribbon2d)(firstTime)
    End Sub
End Class
