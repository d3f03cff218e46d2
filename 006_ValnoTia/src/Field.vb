' Holds a field name plus a flag that marks it as a custom property. It orders instances by name
' through IComparable so collections of fields can be sorted.
Imports System.ComponentModel

Public Class Field
    Implements INotifyPropertyChanged, IComparable

    Private _Name As String

    Private _IsCustomProp As Boolean

    ''' <summary>
    ''' These setters only store the value and raise no PropertyChanged. Code that needs bound views
    ''' refreshed must call OnPropertyChanged itself.
    ''' </summary>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property IsCustomProp As Boolean
        Get
            Return _IsCustomProp
        End Get
        Set(ByVal value As Boolean)
            _IsCustomProp = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing sorts first and any other type throws, the same ordering rules ComboBoxField uses.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return 1
        Else
            Dim otherField As Field = TryCast(obj, Field)
            If otherField IsNot Nothing Then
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
