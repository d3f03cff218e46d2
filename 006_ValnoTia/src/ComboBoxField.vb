' Holds one name as a list item. Setting the name raises PropertyChanged for bound views, ToString
' returns the name for display, and CompareTo orders items by name so lists of them can be sorted.
Imports System.ComponentModel

Public Class ComboBoxField
    Implements INotifyPropertyChanged, IComparable
    Private _Name As String = ""

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
            OnPropertyChanged(New PropertyChangedEventArgs("Name"))
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return Name
    End Function
    ''' <summary>
    ''' A Nothing argument counts as smaller, so it sorts first. An argument that is not a
    ''' ComboBoxField throws.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return 1
        Else
            Dim otherField As ComboBoxField = TryCast(obj, ComboBoxField)
            If otherField IsNot Nothing Then
                ' String.CompareTo is culture-aware, so "apple" sorts before "Banana" even though
                ' an ordinal comparison would put them the other way round.
                Return Me.Name.CompareTo(otherField.Name)
            Else
                Throw New ArgumentException("Object is not a Field")
            End If
        End If
    End Function
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
