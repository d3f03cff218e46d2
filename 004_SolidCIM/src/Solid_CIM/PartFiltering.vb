' Describes one part filter rule: which attribute to test (Filter), the text to compare (Value)
' and whether matches are kept (Include). Each setter stores its value and raises PropertyChanged.
Namespace Solid_CIM
Public Class PartFiltering
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Starts as False, so a new rule does not include matches until Include is set.
    ''' </summary>
    Private _Include As Boolean

    Private _Filter As String
    Public Property Filter As String
        Get
            Return _Filter
        End Get
        Set(ByVal value As String)
            ' "Part Name" and "Material" are stored upper-cased in any spelling, so later
            ' comparisons meet a single form. Any other text is kept exactly as given. A Nothing
            ' value fails at ToUpper before anything is stored.
            If value.ToUpper = "PART NAME" Or value.ToUpper = "MATERIAL" Then
                _Filter = value.ToUpper
            Else
                _Filter = value
            End If
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Filter"))
        End Set
    End Property

    Private _Value As String
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Value"))
        End Set
    End Property
    Public Property Include As Boolean
        Get
            Return _Include
        End Get
        Set(ByVal value As Boolean)
            _Include = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Include"))
        End Set
    End Property

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
End Namespace
