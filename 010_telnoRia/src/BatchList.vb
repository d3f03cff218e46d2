''' <summary>
''' Carries a batch's Long ID with its batch and job GUIDs held as strings. The overriding
''' VerifyNullValues replaces either missing GUID with an empty string, so the replacement also
''' happens when it is called through a clsReturnValueBase reference.
''' </summary>
Public Class BatchList
    Inherits clsReturnValueBase
    Private _BatchID As Long
    Private _BatchGUID As String
    Private _JobGUID As String


    Public Property BatchID As Long
        Get
            Return _BatchID
        End Get
        Set(value As Long)
            _BatchID = value
        End Set
    End Property


    Public Property BatchGUID As String
        Get
            Return _BatchGUID
        End Get
        Set(value As String)
            _BatchGUID = value
        End Set
    End Property

    Public Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property


    Public Overrides Sub VerifyNullValues()
        If Me.BatchGUID Is Nothing Then Me.BatchGUID = ""
        If Me.JobGUID Is Nothing Then Me.JobGUID = ""


    End Sub
End Class
