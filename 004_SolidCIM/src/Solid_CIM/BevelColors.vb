' Holds one bevel colour setting: an angle with an angle tolerance, an optional layer override and
' a background colour string. It tells bound listeners about changes through PropertyChanged.
' Setting BGColor both raises the notification and splits the colour string into the byte channels
' R, G and B through UpdateRGB. R, G and B are only stored; they raise no notification of their
' own.
Namespace Solid_CIM
Public Class BevelColors
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Backing store for Angle, declared as an auto-property but used like a field.
    ''' </summary>
    Private Property _Angle As Double

    ''' <summary>
    ''' The setter raises PropertyChanged before UpdateRGB runs. A handler that reads R, G or B
    ''' during the BGColor notification therefore still sees the previous colour's channels. A
    ''' Nothing value is stored and announced, and then reaches Color.Replace inside UpdateRGB.
    ''' </summary>
    Public Property BGColor As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("BGColor"))
            'Update the red green blue values
            UpdateRGB(value)
        End Set
    End Property
    Private Property _BGColor As String

    Public Property AngTolerance As Double
        Get
            Return _AngTolerance
        End Get
        Set(value As Double)
            _AngTolerance = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("AngTolerance"))
        End Set
    End Property
    Private Property _AngTolerance As Double

    Public Property Angle As Double
        Get
            Return _Angle
        End Get
        Set(value As Double)
            _Angle = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Angle"))
        End Set
    End Property
    Public Property LayerOverride As String
        Get
            Return _LayerOverride
        End Get
        Set(value As String)
            _LayerOverride = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("LayerOverride"))
        End Set
    End Property
    Private Property _LayerOverride As String

    Private Property _R As Byte
    ''' <summary>
    ''' R, G and B raise no PropertyChanged, so bound views are not told when UpdateRGB rewrites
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

    Private Property _G As Byte
    Public Property G As Byte
        Get
            Return _G
        End Get
        Set(value As Byte)
            _G = value
        End Set
    End Property

    Private Property _B As Byte
    Public Property B As Byte
        Get
            Return _B
        End Get
        Set(value As Byte)
            _B = value
        End Set
    End Property

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' After every "#" is removed, the channels are read from fixed positions: characters 3–4 for
    ''' R, 5–6 for G and 7–8 for B. The first two digits are therefore ignored. Example: "#FF102030"
    ''' becomes "FF102030", giving R = &amp;H10 = 16, G = &amp;H20 = 32 and B = &amp;H30 = 48. Two
    ''' hex digits give at most 255, which fits a Byte. A six-digit "#102030" shifts every pair by
    ''' one and yields R = &amp;H20, G = &amp;H30 and B = 0, because the empty third pair parses to
    ''' 0.
    ''' </summary>
    Public Sub UpdateRGB(ByVal Color As String)
        Dim HexNumber As String
        HexNumber = Color.Replace("#", "")
        R = CByte(Val("&H" & Mid(HexNumber, 3, 2)))
        G = CByte(Val("&H" & Mid(HexNumber, 5, 2)))
        B = CByte(Val("&H" & Mid(HexNumber, 7, 2)))
    End Sub

End Class
End Namespace
