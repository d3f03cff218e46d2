''' <summary>
''' A plain four-property subset of the material fields, with no base class.
''' </summary>
Public Class sp_Materials_SelectAllOrderByMatCode_Short_Result
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    Public Property Thickness As String
End Class
