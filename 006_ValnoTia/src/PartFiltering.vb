' Describes one filter row: an include flag, a filter name, a chosen ComboBoxField and the value
' to match. Every setter stores its value and then raises PropertyChanged with the property's
' name, so bound controls update.
Imports System.ComponentModel

Public Class PartFiltering
    Implements INotifyPropertyChanged

    Private _Include As Boolean
    Private _Filter As String
    Private _CBF As ComboBoxField
    Private _Value As String


    Public Property Filter As String
        Get
            Return _Filter
        End Get
        Set(ByVal value As String)
            ' The test ignores case, so "Part Name" or "material" are stored as "PART NAME" or
            ' "MATERIAL". Any other text, such as "Color", is kept exactly as given. A Nothing
            ' value throws, because ToUpper is called on it.
            If value.ToUpper() = "PART NAME" Or value.ToUpper() = "MATERIAL" Then
                _Filter = value.ToUpper()
            Else
                _Filter = value
            End If

            OnPropertyChanged(New PropertyChangedEventArgs("Filter"))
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
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
            OnPropertyChanged(New PropertyChangedEventArgs("Value"))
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

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)

        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
