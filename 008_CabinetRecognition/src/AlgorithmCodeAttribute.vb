''' <summary>
''' Tags a class with an algorithm code string; AllowMultiple lets one class carry several codes.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)>
Public Class AlgorithmCodeAttribute
    Inherits Attribute

    Public ReadOnly Property Code As String

    Public Sub New(algorithmCode As String)
        Me.Code = algorithmCode
    End Sub

End Class
