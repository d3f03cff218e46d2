' A named type with change notification whose equality depends only on Name, so two instances with
' the same name count as equal.
Imports System.ComponentModel

Namespace Solid_CIM
Public Class Type
    Implements INotifyPropertyChanged

    Public Property _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            OnPropertyChanged(New PropertyChangedEventArgs("Name"))
        End Set
    End Property

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Compares with VB string "=", under which Nothing and "" are equal. Two unnamed instances, or
    ''' one with an empty name, therefore match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is Type Then Return False
        Dim other = TryCast(obj, Type)
        If other.Name = Name Then Return True
        Return False
    End Function

End Class
End Namespace
