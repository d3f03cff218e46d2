''' <summary>
''' Defines the association Algorith/Manufacturer
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)>
Public Class AlgorithmCodeAttribute
    Inherits Attribute

    Private _Code As String
    Public ReadOnly Property Code() As String
        Get
            Return _Code
        End Get
    End Property

    ''' <summary>
    ''' Keeps the code exactly as given; because AllowMultiple is True, one class can carry several
    ''' codes.
    ''' </summary>
    Public Sub New(ByVal code As String)
        _Code = code
    End Sub
End Class
