''' <summary>
''' Carries one audit entry as its numeric ID, text and optional date.
''' </summary>
Public Class spGetAuditTrails_Result
    Inherits clsReturnValueBase

    Public Property AuditTrailID As Integer
    Public Property AuditText As String
    Public Property AuditDate As Nullable(Of Date)

End Class
