' Holds one scrap entry; ScrapID is a plain Long and is never Nothing, while the other numbers are
' nullable.
Imports System

Public Class spGetScrap_Result
    Inherits clsReturnValueBase
    Public Property ScrapID As Long
    Public Property MaterialID As Nullable(Of Long)
    ''' <summary>
    ''' Dimensions and Cost are text and must be parsed before any math.
    ''' </summary>
    Public Property YDim As String
    Public Property XDim As String
    Public Property Qty As Nullable(Of Integer)
    Public Property Priority As Nullable(Of Integer)
    Public Property Description As String
    Public Property MaterialCode As String
    Public Property StockType As String
    Public Property Cost As String

End Class
