''' <summary>
''' Pairs a batch GUID with a batch name, both strings. The overriding VerifyNullValues turns either
''' missing value into an empty string, so callers holding the base type get the same result.
''' </summary>
Public Class BatchedJob
    Inherits clsReturnValueBase
    Private _BatchGUID As String
    Private _BatchName As String

    Public Property BatchGUID As String
        Get
            Return _BatchGUID
        End Get
        Set(value As String)
            _BatchGUID = value
        End Set
    End Property

    Public Property BatchName As String
        Get
            Return _BatchName
        End Get
        Set(value As String)
            _BatchName = value
        End Set
    End Property

    Public Overrides Sub VerifyNullValues()
        If Me.BatchGUID Is Nothing Then Me.BatchGUID = ""
        If Me.BatchName Is Nothing Then Me.BatchName = ""
    End Sub

End Class
