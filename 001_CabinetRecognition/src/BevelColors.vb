' Holds a bevel's angle, angle tolerance, layer override and background colour, and raises
' PropertyChanged when any of those four change. Setting BGColor also parses the colour string
' into the R, G and B byte properties, so the bytes always follow the most recent BGColor
' assignment.
Imports System.ComponentModel

Public Class BevelColors
    Implements INotifyPropertyChanged


    Private Property _Angle As Double
    Private Property _BGColor As String
    Private Property _AngTolerance As Double
    Private Property _LayerOverride As String
    Private Property _R As Byte
    Private Property _G As Byte
    Private Property _B As Byte
    ''' <summary>
    ''' The BGColor notification is raised before UpdateRGB runs, so a listener reacting to it still
    ''' sees the previous R, G and B.
    ''' </summary>
    Public Property BGColor As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            Call UpdateRGB(value)
        End Set
    End Property
    Public Property AngTolerance As Double
        Get
            Return _AngTolerance
        End Get
        Set(value As Double)
            _AngTolerance = value
            OnPropertyChanged(New PropertyChangedEventArgs("AngTolerance"))
        End Set
    End Property

    Public Property Angle As Double
        Get
            Return _Angle
        End Get
        Set(value As Double)
            _Angle = value
            OnPropertyChanged(New PropertyChangedEventArgs("Angle"))
        End Set
    End Property

    Public Property LayerOverride As String
        Get
            Return _LayerOverride
        End Get
        Set(value As String)
            _LayerOverride = value
            OnPropertyChanged(New PropertyChangedEventArgs("LayerOverride"))
        End Set
    End Property

    ''' <summary>
    ''' R, G and B raise no PropertyChanged, so a binding to them is not told when UpdateRGB changes
    ''' them.
    ''' </summary>
    Public Property R As Byte
        Get
            Return _R
        End Get
        Set(value As Byte)
            _R = value
        End Set
    End Property

    Public Property G As Byte
        Get
            Return _G
        End Get
        Set(value As Byte)
            _G = value
        End Set
    End Property

    Public Property B As Byte
        Get
            Return _B
        End Get
        Set(value As Byte)
            _B = value
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Expects eight hex digits after any "#" and skips the first two pairs of digits. For example,
    ''' "#FF112233" becomes "FF112233", giving R = &amp;H11 = 17, G = &amp;H22 = 34 and B = &amp;H33
    ''' = 51.
    ''' </summary>
    Public Sub UpdateRGB(ByVal Color As String)
        Dim col As String
        col = Color.Replace("#", "")
        Me.R = CByte(Val("&H" & Mid(col, 3, 2)))
        Me.G = CByte(Val("&H" & Mid(col, 5, 2)))
        Me.B = CByte(Val("&H" & Mid(col, 7, 2)))
    End Sub
End Class
