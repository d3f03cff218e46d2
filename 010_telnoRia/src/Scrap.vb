''' <summary>
''' Holds one scrap record, including its lock owner, lock time and row revision bytes.
''' VerifyNullValues fills unset text fields with "", unset Qty and Priority with 0, and an unset
''' lock time with the current time.
''' </summary>
Public Class Scrap
    Inherits clsReturnValueBase

    Public Property ScrapID As Long
    Public Property MaterialID As Nullable(Of Long)
    Public Property YDim As String
    Public Property XDim As String
    Public Property Qty As Nullable(Of Integer)
    Public Property Priority As Nullable(Of Integer)
    Public Property Description As String
    Public Property MaterialCode As String
    Public Property StockType As String
    Public Property Cost As String
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    Public Property LockedAtTimeStamp As Nullable(Of Date)
    Public Property RowRevision As Byte()
    Public Property Bin As String
    Public Property CustomID As String

    ''' <summary>
    ''' Shadows hides the base member of this name, so a call made through a clsReturnValueBase
    ''' reference does not run this method. ScrapID, MaterialID, RowRevision and Bin are left
    ''' untouched, so Bin can still be Nothing afterwards.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If YDim Is Nothing Then
            Me.YDim = ""
        End If
        If XDim Is Nothing Then
            Me.XDim = ""
        End If
        If Qty Is Nothing Then
            Me.Qty = 0
        End If
        If Priority Is Nothing Then
            Me.Priority = 0
        End If
        If Description Is Nothing Then
            Me.Description = ""
        End If
        If MaterialCode Is Nothing Then
            Me.MaterialCode = ""
        End If
        If StockType Is Nothing Then
            Me.StockType = ""
        End If
        If Cost Is Nothing Then
            Me.Cost = ""
        End If
        If LockedBy Is Nothing Then
            Me.LockedBy = ""
        End If
        If LockedAtTimeStamp Is Nothing Then
            ' Now is local time taken at the call, so records filled at different moments get
            ' different stamps.
            Me.LockedAtTimeStamp = Now
        End If
        If CustomID Is Nothing Then
            Me.CustomID = ""
        End If
    End Sub

End Class
