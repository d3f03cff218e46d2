Imports System.ComponentModel

''' <summary>
''' Maps one part property to one BraviNorProperty, with the combo box item chosen for it.
''' </summary>
Public Class PartPropertyMapping
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' BraviNorProperty starts as Nothing while PartProperty starts empty, so code reading a new
    ''' mapping must allow for Nothing here.
    ''' </summary>
    Dim _BraviNorProperty As String
    Dim _PartProperty As String = ""
    Dim _CBF As ComboBoxField
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public Property BraviNorProperty As String
        Get
            Return _BraviNorProperty
        End Get
        Set(ByVal value As String)
            _BraviNorProperty = value
            OnPropertyChanged(New PropertyChangedEventArgs("BraviNorProperty"))
        End Set

    End Property
    Public Property PartProperty As String
        Get
            Return _PartProperty
        End Get
        Set(ByVal value As String)
            _PartProperty = value
            OnPropertyChanged(New PropertyChangedEventArgs("PartProperty"))
        End Set
    End Property

    Public Property CBF As ComboBoxField
        Get
            Return _CBF
        End Get
        Set(ByVal value As ComboBoxField)
            _CBF = value
            OnPropertyChanged(New PropertyChangedEventArgs("CBF"))
        End Set
    End Property

    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)

        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
