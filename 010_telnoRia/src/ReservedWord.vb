''' <summary>
''' Holds a Long ID and a Word string as plain read-write properties with no validation, and
''' inherits the rest of its behaviour from clsReturnValueBase.
''' </summary>
Public Class ReservedWord
    Inherits clsReturnValueBase
    Dim _ID As Long
    Dim _Word As String
    Public Sub New()

    End Sub
    Public Property ID() As Long
        Get
            Return _ID
        End Get
        Set(value As Long)
            _ID = value
        End Set
    End Property

    Public Property Word() As String
        Get
            Return _Word
        End Get
        Set(value As String)
            _Word = value
        End Set
    End Property
End Class
