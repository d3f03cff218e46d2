' Holds a material's name and Type, and raises PropertyChanged whenever either public property is
' assigned.
Imports System.ComponentModel

Public Class Materials
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' These backing properties are public, so writing them directly updates the value without
    ''' raising PropertyChanged.
    ''' </summary>
    Public Property _MatName As String
    Public Property _MatType As Type

    Public Property MatName As String
        Get
            Return _MatName
        End Get
        Set(ByVal value As String)
            _MatName = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatName"))
        End Set
    End Property

    Public Property MatType As Type
        Get
            Return _MatType
        End Get
        Set(ByVal value As Type)
            _MatType = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatType"))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
