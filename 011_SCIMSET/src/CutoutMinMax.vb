' Holds a type label, an include flag and a minimum/maximum pair as an object that reports its own
' changes for data binding. Each setter first stores its value and then raises PropertyChanged
' through OnPropertyChanged, passing the property's own name. Because the value is stored first, a
' listener that reads the property inside its handler sees the new value.
Imports System.ComponentModel

Namespace SCIMSET
Public Class CutoutMinMax
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter calls this with Me as sender, after the backing field is already updated.
    ''' </summary>
    Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
#Region " Properties "
    Private _Type As String
    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
            ' This is raised on every assignment, even when the new value equals the old one.
            OnPropertyChanged(New PropertyChangedEventArgs("Type"))
        End Set
    End Property
    Private _Include As Boolean = False
    Public Property Include As Boolean
        Get
            Return _Include
        End Get
        Set(value As Boolean)
            _Include = value
            OnPropertyChanged(New PropertyChangedEventArgs("Include"))
        End Set
    End Property
    ''' <summary>
    ''' Minimum and Maximum both start at 0. The setters accept any Double and do not compare the
    ''' two values.
    ''' </summary>
    Private _Minimum As Double = 0
    Public Property Minimum As Double
        Get
            Return _Minimum
        End Get
        Set(value As Double)
            _Minimum = value
            OnPropertyChanged(New PropertyChangedEventArgs("Minimum"))
        End Set
    End Property
    Private _Maximum As Double = 0
    Public Property Maximum As Double
        Get
            Return _Maximum
        End Get
        Set(value As Double)
            _Maximum = value
            OnPropertyChanged(New PropertyChangedEventArgs("Maximum"))
        End Set
    End Property

#End Region
End Class
End Namespace
