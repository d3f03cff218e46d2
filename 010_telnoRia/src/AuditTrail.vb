''' <summary>
''' Holds one audit record: an integer ID, its text and an optional date. VerifyNullValues turns a
''' missing text into an empty string and a missing date into the current local time. It is declared
''' Shadows, so it runs only when called through an AuditTrail-typed reference.
''' </summary>
Public Class AuditTrail
    Inherits telnoRia.clsReturnValueBase

    Private _AuditTrailID As Integer
    Private _AuditText As String
    Private _AuditDate As Nullable(Of Date)

    Public Property AuditTrailID As Integer
        Get
            Return _AuditTrailID
        End Get
        Set(value As Integer)
            _AuditTrailID = value
        End Set
    End Property

    Public Property AuditText As String
        Get
            Return _AuditText
        End Get
        Set(value As String)
            _AuditText = value
        End Set
    End Property

    Public Property AuditDate As Nullable(Of Date)
        Get
            Return _AuditDate
        End Get
        Set(value As Nullable(Of Date))
            _AuditDate = value
        End Set
    End Property

    Public Shadows Sub VerifyNullValues()
        If Me.AuditText Is Nothing Then Me.AuditText = ""
        If Me.AuditDate Is Nothing Then Me.AuditDate = Now

    End Sub


End Class
