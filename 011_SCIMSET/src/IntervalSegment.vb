' Holds the editable values of one numbered interval segment as an object that reports its own
' changes for data binding. Every property follows one pattern: a backing field, plus a setter
' that stores the value and then raises PropertyChanged with the property's name so that bound
' views re-read it. The name-editable flag starts True. All other fields start at their type
' defaults (0 or Nothing), and the constructor adds nothing to that.
Imports System.ComponentModel
Namespace SCIMSET
Public Class IntervalSegment
    Implements INotifyPropertyChanged
#Region " INPC "
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter goes through here with Me as sender. The name string passed must match the
    ''' property name exactly, or a binding on that property will not refresh.
    ''' </summary>
    Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
#End Region
#Region " Properties "
    ''' <summary>
    ''' This is the only field with an explicit initial value.
    ''' </summary>
    Private _IsNameEditable As Boolean = True
    Public Property IsNameEditable As Boolean
        Get
            Return _IsNameEditable
        End Get
        Set(value As Boolean)
            _IsNameEditable = value
            OnPropertyChanged(New PropertyChangedEventArgs("IsNameEditable"))
        End Set
    End Property

    Private _SegNumber As Integer
    Public Property SegNumber As Integer
        Get
            Return _SegNumber
        End Get
        Set(value As Integer)
            _SegNumber = value
            ' Notification fires on each assignment, including an unchanged value, so listeners
            ' may run more than once per edit.
            OnPropertyChanged(New PropertyChangedEventArgs("SegNumber"))
        End Set
    End Property

    ''' <summary>
    ''' Type stays Nothing until it is assigned.
    ''' </summary>
    Private _Type As String
    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
            OnPropertyChanged(New PropertyChangedEventArgs("Type"))
        End Set
    End Property

    Private _PositiveRect As Double
    Public Property PositiveRect As Double
        Get
            Return _PositiveRect
        End Get
        Set(value As Double)
            _PositiveRect = value
            OnPropertyChanged(New PropertyChangedEventArgs("PositiveRect"))
        End Set
    End Property

    Private _NegativeRect As Double
    Public Property NegativeRect As Double
        Get
            Return _NegativeRect
        End Get
        Set(value As Double)
            _NegativeRect = value
            OnPropertyChanged(New PropertyChangedEventArgs("NegativeRect"))
        End Set
    End Property

    Private _ConstantRect As Double
    Public Property ConstantRect As Double
        Get
            Return _ConstantRect
        End Get
        Set(value As Double)
            _ConstantRect = value
            OnPropertyChanged(New PropertyChangedEventArgs("ConstantRect"))
        End Set
    End Property

    Private _CornerMill As Double
    Public Property CornerMill As Double
        Get
            Return _CornerMill
        End Get
        Set(value As Double)
            _CornerMill = value
            OnPropertyChanged(New PropertyChangedEventArgs("CornerMill"))
        End Set
    End Property

    Private _StockAllowance As Double
    Public Property StockAllowance As Double
        Get
            Return _StockAllowance
        End Get
        Set(value As Double)
            _StockAllowance = value
            OnPropertyChanged(New PropertyChangedEventArgs("StockAllowance"))
        End Set
    End Property

    Private _XSection As Double
    Public Property XSection As Double
        Get
            Return _XSection
        End Get
        Set(value As Double)
            _XSection = value
            OnPropertyChanged(New PropertyChangedEventArgs("XSection"))
        End Set
    End Property

    Private _YSection As Double
    Public Property YSection As Double
        Get
            Return _YSection
        End Get
        Set(value As Double)
            _YSection = value
            OnPropertyChanged(New PropertyChangedEventArgs("YSection"))
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The constructor is empty, so fields keep their initializers. Callers fill the values through
    ''' the setters, and each setter raises its own notification.
    ''' </summary>
    Public Sub New()

    End Sub

End Class


End Namespace
