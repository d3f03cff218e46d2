' A plain four-property record with no base class; an unset MaterialID reads 0.
Option Strict On
Option Explicit On

Public Class sp_Materials_SelectAllOrderByMatID_Short_Result
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    Public Property Thickness As String
End Class
