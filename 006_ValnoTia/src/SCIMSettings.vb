' Settings classes for binding raise PropertyChanged from their public setters, and a serializer
' writes and reads the whole SCIMSettings object as XML. HoleColors and BevelColors handle color
' the same way: setting BGColor stores the hex text, raises its event, and then UpdateRGB splits
' that text into the R, G and B bytes, which raise no event of their own. Type objects compare
' equal by Name, and Materials pairs a name with a Type. In this file, only SettingsSerializer
' touches the file system.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class HoleColors
    Implements INotifyPropertyChanged

    Public Property BGColor As String
        Get
            Return Me._BGColor
        End Get
        Set(value As String)
            Me._BGColor = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            ' UpdateRGB runs after the event has been raised, so a handler that reads R, G or B
            ' during BGColor's PropertyChanged still sees the bytes of the previous color. Setting
            ' Nothing raises the event and then fails in UpdateRGB at Replace.
            UpdateRGB(value)
        End Set
    End Property

    Public Property Tolerance As Double
        Get
            Return Me._Tolerance
        End Get
        Set(value As Double)
            Me._Tolerance = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("Tolerance"))
        End Set
    End Property

    Public Property Diameter As Double
        Get
            Return Me._Diameter
        End Get
        Set(value As Double)
            Me._Diameter = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("Diameter"))
        End Set
    End Property

    ''' <summary>
    ''' These backing stores are private, so XmlSerializer and data binding see only the public
    ''' properties.
    ''' </summary>
    Private Property _Diameter As Double
    Private Property _BGColor As String
    Private Property _Tolerance As Double
    Private Property _R As Byte
    Private Property _G As Byte
    Private Property _B As Byte

    ''' <summary>
    ''' UpdateRGB normally fills R, G and B from BGColor. Setting one of them directly neither
    ''' changes BGColor nor raises an event, so the bytes and the hex text can disagree.
    ''' </summary>
    Public Property R As Byte
        Get
            Return Me._R
        End Get
        Set(value As Byte)
            Me._R = value
        End Set
    End Property

    Public Property G As Byte
        Get
            Return Me._G
        End Get
        Set(value As Byte)
            Me._G = value
        End Set
    End Property

    Public Property B As Byte
        Get
            Return Me._B
        End Get
        Set(value As Byte)
            Me._B = value
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' After removing '#', the first two characters are skipped and the next three pairs are read.
    ''' For example, '#FF1E90FF' becomes 'FF1E90FF', giving R = &amp;H1E = 30, G = &amp;H90 = 144
    ''' and B = &amp;HFF = 255. A six-digit value such as '#1E90FF' shifts the pairs: R takes '90',
    ''' G takes 'FF', and B is read from the empty text past the end.
    ''' </summary>
    Public Sub UpdateRGB(Color As String)
        Dim strColor As String = Color.Replace("#", "")
        Me.R = Val("&H" & Mid(strColor, 3, 2))
        Me.G = Val("&H" & Mid(strColor, 5, 2))
        Me.B = Val("&H" & Mid(strColor, 7, 2))
    End Sub
End Class

''' <summary>
''' Within ValnoTia the name Type means this class, not System.Type.
''' </summary>
Public Class Type
    Implements INotifyPropertyChanged

    Public Property Name As String
        Get
            Return Me._Name
        End Get
        Set(value As String)
            Me._Name = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("Name"))
        End Set
    End Property

    ''' <summary>
    ''' _Name is public, so assigning it directly changes what Name and Equals see without raising
    ''' PropertyChanged.
    ''' </summary>
    Public Property _Name As String
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Two Type objects are equal when their names match, so List lookups such as Contains or
    ''' IndexOf find a Type by Name rather than by reference. VB's = on strings treats Nothing and
    ''' an empty string as equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' Cast supplied object to Type class
        Dim newObjct As Type
        If obj Is Nothing OrElse Not TypeOf obj Is Type Then
            Return False
        Else
            newObjct = obj
        End If

        If newObjct.Name = Me.Name Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
Public Class Materials
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' _MatName and _MatType are public, so code that sets them directly skips the change events
    ''' that MatName and MatType raise.
    ''' </summary>
    Public Property _MatName As String

    Public Property _MatType As Type

    Public Property MatName As String
        Get
            Return Me._MatName
        End Get
        Set(value As String)
            Me._MatName = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("MatName"))
        End Set
    End Property

    ''' <summary>
    ''' MatType holds a reference to a Type object. Renaming that Type raises the Type's own
    ''' PropertyChanged, not MatType's.
    ''' </summary>
    Public Property MatType As Type
        Get
            Return Me._MatType
        End Get
        Set(value As Type)
            Me._MatType = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("MatType"))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
''' <summary>
''' Handles color like HoleColors: the BGColor setter raises its event, then refills R, G and B
''' through UpdateRGB, using the same eight-digit layout and the same shift for six-digit input.
''' </summary>
Public Class BevelColors
    Implements INotifyPropertyChanged

    Public Property BGColor As String
        Get
            Return Me._BGColor
        End Get
        Set(value As String)
            Me._BGColor = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            Me.UpdateRGB(value)
        End Set
    End Property

    Public Property AngTolerance As Double

        Get
            Return Me._AngTolerance
        End Get

        Set(value As Double)
            Me._AngTolerance = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("AngTolerance"))
        End Set
    End Property
    Public Property Angle As Double

        Get
            Return Me._Angle
        End Get

        Set(value As Double)
            Me._Angle = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("Angle"))
        End Set
    End Property
    Public Property LayerOverride As String
        Get
            Return Me._LayerOverride
        End Get
        Set(value As String)
            Me._LayerOverride = value
            Me.OnPropertyChanged(New PropertyChangedEventArgs("LayerOverride"))
        End Set
    End Property
    Private Property _Angle As Double
    Private Property _BGColor As String
    Private Property _AngTolerance As Double
    Private Property _LayerOverride As String
    Private Property _R As Byte
    Private Property _G As Byte
    Private Property _B As Byte
    Public Property R As Byte
        Get
            Return Me._R
        End Get
        Set(value As Byte)
            Me._R = value
        End Set
    End Property
    Public Property G As Byte
        Get
            Return Me._G
        End Get
        Set(value As Byte)
            Me._G = value
        End Set
    End Property
    Public Property B As Byte
        Get
            Return Me._B
        End Get
        Set(value As Byte)
            Me._B = value
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    Public Sub UpdateRGB(Color As String)
        Dim strColor As String = Color.Replace("#", "")
        Me.R = Val("&H" & Mid(strColor, 3, 2))
        Me.G = Val("&H" & Mid(strColor, 5, 2))
        Me.B = Val("&H" & Mid(strColor, 7, 2))
    End Sub
End Class
''' <summary>
''' Reads and writes SCIMSettings as XML. Neither method throws: a failed save is shown in a
''' message box, and a failed read returns Nothing.
''' </summary>
Public Class SettingsSerializer
    Public Sub SerializeConfiguration(sfile As String, template As Global.ValnoTia.SCIMSettings)
        Try
            ' The folder created is template.AppSettingsFolder, not the folder of sfile. A
            ' file elsewhere needs its folder to exist already, or the exception is caught and
            ' shown, and nothing is saved.
            If Not File.Exists(sfile) Then
                If Not Directory.Exists(template.AppSettingsFolder) Then
                    Directory.CreateDirectory(template.AppSettingsFolder)
                End If
                ' Create opens a stream on the new empty file. Closing it at once releases the
                ' handle, so the StreamWriter below can open the same path.
                System.IO.File.Create(sfile).Close()
            End If
            ' This branch also runs for a file that already existed. The StreamWriter constructor
            ' truncates that file, so its old contents are replaced rather than added to.
            If File.Exists(sfile) Then
                ' Construct an instance of the XmlSerializer with the type 
                ' of object that is being serialized. 
                Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(Global.ValnoTia.SCIMSettings))
                ' To write to a file, create a StreamWriter object. 
                Using myWriter As TextWriter = New StreamWriter(sfile)
                    mySerializer.Serialize(myWriter, template)
                End Using
            End If
        Catch Ex As Exception
            MsgBox("Settings were not saved to " & sfile & ": " & Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The result is also Nothing when the extension is anything but .xml, in any letter case,
    ''' because ToUpper is applied before the comparison. Callers must check for Nothing.
    ''' </summary>
    Public Function DeserializeConfiguration(lfile As String) As Global.ValnoTia.SCIMSettings
        DeserializeConfiguration = Nothing
        If File.Exists(lfile) Then
            Try
                If System.IO.Path.GetExtension(lfile).ToUpper = ".XML" Then
                    ' Construct an instance of the XmlSerializer with the type 
                    ' of object that is being deserialized. 
                    Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(Global.ValnoTia.SCIMSettings))
                    ' To read the file, create a StreamReader. 
                    Using myFileStream As TextReader = New StreamReader(lfile)
                        Dim readerSettings As New XmlReaderSettings()
                        ' With DTDs prohibited and no resolver, a file that carries a DOCTYPE
                        ' makes the reader throw, and the empty Catch turns that into a Nothing
                        ' result. No external resource is resolved while reading.
                        readerSettings.DtdProcessing = DtdProcessing.Prohibit
                        readerSettings.XmlResolver = Nothing
                        Using myXmlReader As XmlReader = XmlReader.Create(myFileStream, readerSettings)
                            ' Call the Deserialize method and cast to the object type.
                            DeserializeConfiguration = CType(mySerializer.Deserialize(myXmlReader), Global.ValnoTia.SCIMSettings)
                        End Using
                    End Using
                End If
            Catch Ex As Exception

            End Try
        End If
    End Function
End Class
