' One row of a binding-friendly name map. Each setter stores the string and then announces it
' under the matching property name.
Namespace Solid_CIM
''' <summary>
''' Pairs a BraviNorProperty name with a PartProperty name. Both setters raise PropertyChanged on
''' every assignment, even when the value is unchanged.
''' </summary>
Public Class PartPropertyMapping
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Both start as Nothing, and no value is checked, so empty or Nothing names pass through
    ''' unchanged.
    ''' </summary>
    Private _BraviNorProperty As String
    Private _PartProperty As String

    Public Property BraviNorProperty As String
        Get
            Return _BraviNorProperty
        End Get
        Set(value As String)
            _BraviNorProperty = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("BraviNorProperty"))
        End Set
    End Property
    Public Property PartProperty As String
        Get
            Return _PartProperty
        End Get
        Set(value As String)
            _PartProperty = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("PartProperty"))
        End Set
    End Property
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so callers can raise a notification for any property name, including names this
    ''' class does not have.
    ''' </summary>
    Public Sub OnPropertyChanged(e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
End Namespace
