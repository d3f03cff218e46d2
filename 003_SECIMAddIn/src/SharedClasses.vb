' Defines bindable data objects whose setters store a value in a backing field and then raise
' PropertyChanged through the class's own OnPropertyChanged, so bound controls can refresh.
' PartPropertyMapping and PartFiltering hold a ComboBoxField as the chosen item, and Materials
' holds a Type. HoleColors and BevelColors split their BGColor text into separate R, G and B bytes
' each time it is set. Field and ComboBoxField sort by Name through IComparable. The classes share
' no state and need no call order.
Imports System.ComponentModel
Namespace Old_CommonClasses

''' <summary>
''' Type wraps one Name, and two instances count as equal when their names match.
''' </summary>
Public Class Type
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' The backing value is itself a public property, so writing _Name directly changes Name
    ''' without raising PropertyChanged.
    ''' </summary>
    Public Property _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            OnPropertyChanged(New PropertyChangedEventArgs("Name"))
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Equality rests on Name alone, compared with VB's = operator, so Nothing and "" match each
    ''' other. For example, two Type objects both named "Steel" are equal, while Nothing or an
    ''' object of another class gives False.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is Type Then Return False

        Dim f As Type = DirectCast(obj, Type)

        If f.Name = Name Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
Public Class PartPropertyMapping
    Implements INotifyPropertyChanged
    Private _BraviNorProperty As String
    Public Property BraviNorProperty() As String
        Get
            Return _BraviNorProperty
        End Get
        Set(ByVal value As String)
            _BraviNorProperty = value
            OnPropertyChanged(New PropertyChangedEventArgs("BraviNorProperty"))
        End Set
    End Property
    ''' <summary>
    ''' PartProperty starts as "", while BraviNorProperty starts as Nothing until it is set.
    ''' </summary>
    Private _PartProperty As String = ""
    Public Property PartProperty() As String
        Get
            Return _PartProperty
        End Get
        Set(ByVal value As String)
            _PartProperty = value
            OnPropertyChanged(New PropertyChangedEventArgs("PartProperty"))
        End Set
    End Property

    ''' <summary>
    ''' Assigning a different ComboBoxField raises "CBF" here, but renaming the object already held
    ''' raises only that object's own event.
    ''' </summary>
    Private _CBF As ComboBoxField
    Public Property CBF() As ComboBoxField
        Get
            Return _CBF
        End Get
        Set(ByVal value As ComboBoxField)
            _CBF = value
            OnPropertyChanged(New PropertyChangedEventArgs("CBF"))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
Public Class PartFiltering
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' The setter calls ToUpper on the incoming value, so value must not be Nothing.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return _Filter
        End Get
        Set(ByVal value As String)
            ' Only the two known filter names are stored in upper case, so "Part Name" and
            ' "material" become "PART NAME" and "MATERIAL", while "Thickness" is kept exactly as
            ' given. Or evaluates both comparisons.
            If value.ToUpper = "PART NAME" Or value.ToUpper = "MATERIAL" Then
                _Filter = value.ToUpper
            Else
                _Filter = value
            End If

            OnPropertyChanged(New PropertyChangedEventArgs("Filter"))
        End Set
    End Property
    Private _Filter As String
    Public Property CBF() As ComboBoxField
        Get
            Return _CBF
        End Get
        Set(ByVal value As ComboBoxField)
            _CBF = value
            OnPropertyChanged(New PropertyChangedEventArgs("CBF"))
        End Set
    End Property
    Private _CBF As ComboBoxField
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
            OnPropertyChanged(New PropertyChangedEventArgs("Value"))
        End Set
    End Property
    Private _Value As String
    ''' <summary>
    ''' Include starts as False until it is set.
    ''' </summary>
    Public Property Include() As Boolean
        Get
            Return _Include
        End Get
        Set(ByVal value As Boolean)
            _Include = value
            OnPropertyChanged(New PropertyChangedEventArgs("Include"))
        End Set
    End Property
    Private _Include As Boolean
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
Public Class Materials
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Both backing values are public properties, so writing them directly skips the MatName or
    ''' MatType notification.
    ''' </summary>
    Public Property _MatName As String
    Public Property _MatType As Type
    Public Property MatName As String
        Get
            Return _MatName
        End Get
        Set(value As String)
            _MatName = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatName"))
        End Set
    End Property
    Public Property MatType As Type
        Get
            Return _MatType
        End Get
        Set(value As Type)
            _MatType = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatType"))
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
Public Class HoleColors
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' These private auto-properties act as backing storage, so the public properties below read
    ''' and write them.
    ''' </summary>
    Private Property _Diameter As Double
    Private Property _BGColor As String
    Private Property _Tolerance As Double
    Private Property _R As Byte
    Private Property _G As Byte
    Private Property _B As Byte
    Public Property BGColor As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            ' UpdateRGB runs after the notification. A listener that reacts to "BGColor" therefore
            ' still reads the previous R, G and B values.
            UpdateRGB(value)
        End Set
    End Property
    Public Property Tolerance As Double
        Get
            Return _Tolerance
        End Get
        Set(value As Double)
            _Tolerance = value
            OnPropertyChanged(New PropertyChangedEventArgs("Tolerance"))
        End Set
    End Property
    Public Property Diameter As Double
        Get
            Return _Diameter
        End Get
        Set(value As Double)
            _Diameter = value
            OnPropertyChanged(New PropertyChangedEventArgs("Diameter"))
        End Set
    End Property

    ''' <summary>
    ''' R, G and B raise no PropertyChanged, so they change silently, whether set directly or
    ''' through BGColor.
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
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' After "#" is removed, characters 3-4, 5-6 and 7-8 are read as hex pairs, so the text is
    ''' expected to have an alpha pair first. For example, "#FF102030" gives R = 16, G = 32 and B =
    ''' 48. A pair past the end of the text is empty, and Val("&amp;H") yields 0, so "#102030" gives
    ''' R = 32, G = 48 and B = 0. A Nothing color fails at Replace.
    ''' </summary>
    Sub UpdateRGB(Color As String)
        Dim HexValue As String = Color.Replace("#", "")

        R = CByte(Val("&H" & Mid(HexValue, 3, 2)))
        G = CByte(Val("&H" & Mid(HexValue, 5, 2)))
        B = CByte(Val("&H" & Mid(HexValue, 7, 2)))
    End Sub
End Class
''' <summary>
''' Field's setters never raise PropertyChanged, so bindings to Name or IsCustomProp do not refresh
''' when these values change.
''' </summary>
Public Class Field
    Implements INotifyPropertyChanged
    Implements IComparable

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _IsCustomProp As Boolean
    Public Property IsCustomProp() As Boolean
        Get
            Return _IsCustomProp
        End Get
        Set(ByVal value As Boolean)
            _IsCustomProp = value
        End Set
    End Property

    ''' <summary>
    ''' Fields sort by Name using culture-aware String.CompareTo. A Nothing argument returns 1, so
    ''' it sorts before every Field, and a non-Field argument throws ArgumentException. Name starts
    ''' as Nothing here, so it must be set before the comparison can run.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return 1
        End If

        Dim otherField As Field = TryCast(obj, Field)
        If otherField IsNot Nothing Then
            Return Me.Name.CompareTo(otherField.Name)
        Else
            Throw New ArgumentException("Object is not a Field")
        End If
    End Function
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
Public Class ComboBoxField
    Implements INotifyPropertyChanged
    Implements IComparable

    ''' <summary>
    ''' Name starts as "", so CompareTo and ToString work even before a name is assigned.
    ''' </summary>
    Private _Name As String = ""
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
            OnPropertyChanged(New PropertyChangedEventArgs("Name"))
        End Set
    End Property
    ''' <summary>
    ''' Returning Name makes a combo box show the field's name when it displays the item's text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
    ''' <summary>
    ''' This sorts the same way as Field.CompareTo. An argument whose Name is Nothing compares as
    ''' smaller, since String.CompareTo(Nothing) returns 1.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return 1
        End If

        Dim otherField As ComboBoxField = TryCast(obj, ComboBoxField)
        If otherField IsNot Nothing Then
            Return Me.Name.CompareTo(otherField.Name)
        Else
            Throw New ArgumentException("Object is not a Field")
        End If
    End Function
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
''' <summary>
''' BevelColors pairs an angle and its angle tolerance with a display color and a layer override
''' string, and it parses colors like HoleColors.
''' </summary>
Public Class BevelColors
    Implements INotifyPropertyChanged

    Private Property _Angle As Double
    Private Property _BGColor As String
    Private Property _AngTolerance As Double
    Private Property _LayerOverride As String
    Private Property _R As Byte
    Private Property _G As Byte
    Private Property _B As Byte
    Public Property BGColor As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            ' As in HoleColors, the RGB bytes are refreshed only after the "BGColor" notification
            ' has gone out.
            UpdateRGB(value)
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
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' This uses the same parsing as HoleColors.UpdateRGB. "#FF0A0B0C" gives R = 10, G = 11 and B =
    ''' 12, and any pair that is missing or not valid hex becomes 0.
    ''' </summary>
    Sub UpdateRGB(Color As String)
        Dim HexValue As String = Color.Replace("#", "")

        R = CByte(Val("&H" & Mid(HexValue, 3, 2)))
        G = CByte(Val("&H" & Mid(HexValue, 5, 2)))
        B = CByte(Val("&H" & Mid(HexValue, 7, 2)))
    End Sub
End Class
End Namespace
