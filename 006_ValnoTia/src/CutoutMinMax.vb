' Carries one cutout type with an include flag and a minimum–maximum range. Each time a setter
' runs, it stores the value and then raises PropertyChanged, even when the value is unchanged, so
' a bound editor stays in step. Minimum and Maximum are stored separately, and neither setter
' checks one against the other.
Imports System.ComponentModel

Public Class CutoutMinMax
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' _Type starts as Nothing, the range starts at 0 to 0, and Include starts as False.
    ''' </summary>
    Dim _Type As String
    Dim _Include As Boolean = False
    Dim _Minimum As Double = 0
    Dim _Maximum As Double = 0
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
            OnPropertyChanged(New PropertyChangedEventArgs("Type"))
        End Set
    End Property

    Public Property Include As Boolean
        Get
            Return _Include
        End Get
        Set(ByVal value As Boolean)
            _Include = value
            OnPropertyChanged(New PropertyChangedEventArgs("Include"))
        End Set
    End Property

    Public Property Minimum As Double
        Get
            Return _Minimum
        End Get
        Set(ByVal value As Double)
            _Minimum = value
            OnPropertyChanged(New PropertyChangedEventArgs("Minimum"))
        End Set
    End Property

    Public Property Maximum As Double
        Get
            Return _Maximum
        End Get
        Set(ByVal value As Double)
            _Maximum = value
            OnPropertyChanged(New PropertyChangedEventArgs("Maximum"))
        End Set
    End Property

    ''' <summary>
    ''' Public so other code can also raise a notification; handlers receive this object as the
    ''' sender.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)

        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
