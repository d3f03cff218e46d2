' Holds one set of label settings: on/off flags per label kind, border, image output with DPI and
' format, printing with printer and resolution, template strings per label kind and a part naming
' scheme, all keyed by a braced GUID string. Each property setter stores its value and raises
' PropertyChanged under the property's own name. Constructors assign the GUID first.
' VerifyNullValues then turns null strings into empty ones and a zero DPI into 96, and the copy
' constructor afterwards overlays a source record through Copy. The functions whose names end in
' an underscore convert a raw source value, such as a database field, to a String with a fixed
' fallback.
Imports System.ComponentModel

''' <summary>
''' Implements INotifyPropertyChanged through the PropertyChanged event declared beside Copy.
''' Setters raise that event on every assignment, even when the new value equals the old one, so a
''' listener can see repeated notifications for a value that did not change.
''' </summary>
Public Class LabelConfiguration
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region " Constructor Functions "
    ''' <summary>
    ''' Default constructor: the record always gets a fresh identifier, and then every other field
    ''' is brought to its default value.
    ''' </summary>
    Sub New()
        MyBase.New()

        ' Guid.ToString uses the hyphenated 36-character form, so with the two added braces
        ' PrimGUID is 38 characters long, shaped as an opening brace, groups of 8-4-4-4-12 hex
        ' digits joined by hyphens, and a closing brace.
        Me.PrimGUID = "{" & System.Guid.NewGuid.ToString & "}"

        ' VerifyNullValues never reads or writes PrimGUID, so the order of this step and the GUID
        ' step does not change the result. Inside the constructor no handler can be attached yet,
        ' so the PropertyChanged events raised by the defaulting reach no listener.
        VerifyNullValues()
    End Sub

    ''' <summary>
    ''' With generateGUID False, PrimGUID stays Nothing, because VerifyNullValues does not default
    ''' it; the caller must assign an identifier before any code relies on one.
    ''' </summary>
    Sub New(ByVal generateGUID As Boolean)
        MyBase.New()

        ' Only the literal True creates an identifier; False skips the step entirely.
        If generateGUID = True Then
            Me.PrimGUID = "{" & System.Guid.NewGuid.ToString & "}"
        End If

        ' Defaulting runs whatever the flag is, so the flags, DPI and strings are always
        ' initialised even when no GUID was made.
        VerifyNullValues()
    End Sub

    ''' <summary>
    ''' Copy constructor. Unless generateGUID is passed as False, the new record gets its own fresh
    ''' GUID rather than the source's, because Copy never assigns PrimGUID; with False the new
    ''' record has no identifier at all.
    ''' </summary>
    Sub New(ByRef newRecord As LabelConfiguration, Optional ByVal generateGUID As Boolean = True)
        MyBase.New()

        ' Same braced 38-character form as in the default constructor.
        If generateGUID = True Then
            Me.PrimGUID = "{" & System.Guid.NewGuid.ToString & "}"
        End If

        ' Defaults are applied before the copy, so Copy then overwrites them with the source's
        ' values. A source whose LabelImageDPI is 0 therefore yields a copy with DPI 0, not 96,
        ' since nothing re-runs the defaulting after Copy.
        VerifyNullValues()

        ' newRecord must not be Nothing: Copy reads its properties directly and would throw a
        ' NullReferenceException. Copy only reads from newRecord, so the ByRef passing leaves the
        ' caller's variable unchanged.
        Me.Copy(newRecord)
    End Sub

#End Region


#Region " Data Members "
    ''' <summary>
    ''' Backing field for the record's identifier; it stays Nothing until a constructor or a caller
    ''' assigns it.
    ''' </summary>
    Private _PrimGUID As String
    ''' <summary>
    ''' Neither VerifyNullValues nor Copy touches this property, so an instance's identifier comes
    ''' only from its constructor or from a direct assignment.
    ''' </summary>
    Public Property PrimGUID() As String
        Get
            Return _PrimGUID
        End Get

        Set(ByVal newVal As String)
            _PrimGUID = newVal
            ' The string literal must match the property name exactly, because listeners identify
            ' the changed property by this text; renaming a property means renaming its literal as
            ' well. The same pattern holds in every setter below.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PrimGUID"))
        End Set
    End Property


    ''' <summary>
    ''' Boolean flags such as this one start as False from the field's default, and VerifyNullValues
    ''' treats False as its unset value and assigns False again.
    ''' </summary>
    Private _SingleLabelEnabled As Boolean
    Public Property SingleLabelEnabled() As Boolean
        Get
            Return _SingleLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _SingleLabelEnabled = newVal
            ' Raised on every assignment, including the ones from VerifyNullValues and Copy, so a
            ' single Copy call produces one notification for this property.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SingleLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' Sheet label flag; SheetLabelEnabled_ returns its text form from a raw source value, and Copy
    ''' transfers it with the other flags.
    ''' </summary>
    Private _SheetLabelEnabled As Boolean
    Public Property SheetLabelEnabled() As Boolean
        Get
            Return _SheetLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _SheetLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SheetLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' Part label flag; like the other flags, it is converted from source data by its own reader,
    ''' PartLabelEnabled_, which returns a String and does not set this property.
    ''' </summary>
    Private _PartLabelEnabled As Boolean
    Public Property PartLabelEnabled() As Boolean
        Get
            Return _PartLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _PartLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PartLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' Scrap label flag, defaulted to False by VerifyNullValues and copied by Copy.
    ''' </summary>
    Private _ScrapLabelEnabled As Boolean
    Public Property ScrapLabelEnabled() As Boolean
        Get
            Return _ScrapLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _ScrapLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ScrapLabelEnabled"))
        End Set
    End Property


    Private _MaterialLabelEnabled As Boolean
    Public Property MaterialLabelEnabled() As Boolean
        Get
            Return _MaterialLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _MaterialLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MaterialLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' Job label flag; the matching reader is JobLabelEnabled_.
    ''' </summary>
    Private _JobLabelEnabled As Boolean
    Public Property JobLabelEnabled() As Boolean
        Get
            Return _JobLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _JobLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("JobLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' The property is spelled NcCode, but the template property further down is spelled NCCode;
    ''' the names in the PropertyChanged literals follow each property's own spelling.
    ''' </summary>
    Private _NcCodeLabelEnabled As Boolean
    Public Property NcCodeLabelEnabled() As Boolean
        Get
            Return _NcCodeLabelEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _NcCodeLabelEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("NcCodeLabelEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' Border flag, defaulted to False and copied like the label flags.
    ''' </summary>
    Private _BorderEnabled As Boolean
    Public Property BorderEnabled() As Boolean
        Get
            Return _BorderEnabled
        End Get
        Set(ByVal newVal As Boolean)
            _BorderEnabled = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BorderEnabled"))
        End Set
    End Property


    ''' <summary>
    ''' A Boolean flag, not image data; LabelImageDPI and ImageFormat carry the image settings that
    ''' go with it.
    ''' </summary>
    Private _LabelImage As Boolean
    Public Property LabelImage() As Boolean
        Get
            Return _LabelImage
        End Get
        Set(ByVal newVal As Boolean)
            _LabelImage = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LabelImage"))
        End Set
    End Property


    ''' <summary>
    ''' Integer DPI. VerifyNullValues maps 0 to 96, so a 0 cannot survive construction, while any
    ''' other value, including a negative one, is left as it is.
    ''' </summary>
    Private _LabelImageDPI As Integer
    Public Property LabelImageDPI() As Integer
        Get
            Return _LabelImageDPI
        End Get
        Set(ByVal newVal As Integer)
            _LabelImageDPI = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LabelImageDPI"))
        End Set
    End Property


    ''' <summary>
    ''' Print flag; LabelPrinter and LabelPrinterResolution hold the printer settings that go with
    ''' it.
    ''' </summary>
    Private _LabelPrint As Boolean
    Public Property LabelPrint() As Boolean
        Get
            Return _LabelPrint
        End Get
        Set(ByVal newVal As Boolean)
            _LabelPrint = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LabelPrint"))
        End Set
    End Property


    ''' <summary>
    ''' Printer setting stored as a free string with no validation here. VerifyNullValues only turns
    ''' Nothing into an empty string.
    ''' </summary>
    Private _LabelPrinter As String
    Public Property LabelPrinter() As String
        Get
            Return _LabelPrinter
        End Get
        Set(ByVal newVal As String)
            _LabelPrinter = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LabelPrinter"))
        End Set
    End Property


    ''' <summary>
    ''' Resolution is held as a String, unlike LabelImageDPI, which is an Integer, so no numeric
    ''' range is enforced on it here.
    ''' </summary>
    Private _LabelPrinterResolution As String
    Public Property LabelPrinterResolution() As String
        Get
            Return _LabelPrinterResolution
        End Get
        Set(ByVal newVal As String)
            _LabelPrinterResolution = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LabelPrinterResolution"))
        End Set
    End Property


    ''' <summary>
    ''' Template strings for each label kind follow one pattern: Nothing becomes empty through
    ''' VerifyNullValues, and any other text is stored and copied untouched.
    ''' </summary>
    Private _SheetLabelTemplate As String
    Public Property SheetLabelTemplate() As String
        Get
            Return _SheetLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _SheetLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SheetLabelTemplate"))
        End Set
    End Property


    ''' <summary>
    ''' NC code template; its reader is NCCodeLabelTemplate_, spelled with the same capitals.
    ''' </summary>
    Private _NCCodeLabelTemplate As String
    Public Property NCCodeLabelTemplate() As String
        Get
            Return _NCCodeLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _NCCodeLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("NCCodeLabelTemplate"))
        End Set
    End Property


    Private _MaterialLabelTemplate As String
    Public Property MaterialLabelTemplate() As String
        Get
            Return _MaterialLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _MaterialLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MaterialLabelTemplate"))
        End Set
    End Property


    Private _JobLabelTemplate As String
    Public Property JobLabelTemplate() As String
        Get
            Return _JobLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _JobLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("JobLabelTemplate"))
        End Set
    End Property


    Private _ScrapLabelTemplate As String
    Public Property ScrapLabelTemplate() As String
        Get
            Return _ScrapLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _ScrapLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ScrapLabelTemplate"))
        End Set
    End Property


    ''' <summary>
    ''' Part label template, stored verbatim; paired with PartLabelNamingScheme below.
    ''' </summary>
    Private _PartLabelTemplate As String
    Public Property PartLabelTemplate() As String
        Get
            Return _PartLabelTemplate
        End Get
        Set(ByVal newVal As String)
            _PartLabelTemplate = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PartLabelTemplate"))
        End Set
    End Property


    ''' <summary>
    ''' Naming scheme text for part labels, stored and copied verbatim with no parsing in this
    ''' class.
    ''' </summary>
    Private _PartLabelNamingScheme As String
    Public Property PartLabelNamingScheme() As String
        Get
            Return _PartLabelNamingScheme
        End Get
        Set(ByVal newVal As String)
            _PartLabelNamingScheme = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PartLabelNamingScheme"))
        End Set
    End Property


    ''' <summary>
    ''' Image format kept as text, with no check against any list of formats.
    ''' </summary>
    Private _ImageFormat As String
    Public Property ImageFormat() As String
        Get
            Return _ImageFormat
        End Get
        Set(ByVal newVal As String)
            _ImageFormat = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageFormat"))
        End Set
    End Property


    ''' <summary>
    ''' Name defaults to an empty string through VerifyNullValues, yet its reader Name_ returns "0",
    ''' not an empty string, for a null or DBNull source.
    ''' </summary>
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal newVal As String)
            _Name = newVal
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Name"))
        End Set
    End Property

#End Region

#Region " Data Readers "
    ''' <summary>
    ''' Converts a raw source value to the identifier's String form. The first step is a plain
    ''' late-bound conversion. Only when that throws does the type chain below run, and a value it
    ''' does not match leaves the initial empty string as the result.
    ''' </summary>
    Public Function PrimGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        ' The Try is the main path: success returns immediately, and an exception is swallowed so
        ' that control falls through to the null and type checks.
        Try
            ' Implicit Object-to-String conversion: a String passes through, and numbers and
            ' Booleans become their text, such as "True" or "42". Nothing converts without error
            ' and is returned as Nothing.
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        ' Reached only after the conversion threw, for example on DBNull.Value. Unlike the other
        ' readers, this one does not test IsDBNull, so a DBNull value matches no branch and the
        ' function returns the empty string it started with.
        If objSourceData Is Nothing Then
            newVal = ""
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Returns the source value as text and is not normalised to one spelling. For example, a
    ''' Boolean True gives "True" while an Int32 1 gives "1", so callers comparing the result must
    ''' allow for both.
    ''' </summary>
    Public Function SingleLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            ' On success the function returns here; if the conversion throws, execution drops into
            ' the Catch and continues below.
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        ' Worked case: DBNull.Value cannot be converted, so the Try fails, IsDBNull is True and
        ' the result is "0". Or evaluates both operands, which is harmless here because
        ' IsDBNull(Nothing) is False.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Same scheme as SingleLabelEnabled_: the text form of the source value on success, "0" for
    ''' Nothing or DBNull, and the empty string for any other value whose conversion failed.
    ''' </summary>
    Public Function SheetLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        ' A source whose conversion failed and whose type is none of those listed matches no
        ' branch, so newVal keeps the empty string from its declaration.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' The result is a String even though JobLabelEnabled is a Boolean; this function does not
    ''' assign the property, so converting and storing the value is left to the caller.
    ''' </summary>
    Public Function JobLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        ' The fallback "0" is a String, so a caller that parses it as a number gets zero, and one
        ' that tests it as text must compare against "0" rather than "False".
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the scrap flag, following the same convert-then-fallback steps as the other flag
    ''' readers.
    ''' </summary>
    Public Function ScrapLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        ' Nothing and DBNull both give "0", so the caller cannot tell from the result which of the
        ' two the source held.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the material flag; an Int16 or Int64 source such as 0 converts in the Try and
    ''' comes back as "0", the same text the null fallback produces.
    ''' </summary>
    Public Function MaterialLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the border flag; a String source such as "True" is returned unchanged by the
    ''' first conversion.
    ''' </summary>
    Public Function BorderEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' For this text setting, a missing printer value in the source comes back as "0", not as an
    ''' empty string, whereas VerifyNullValues uses an empty string for a null property.
    ''' </summary>
    Public Function LabelPrinter_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            ' A printer name arrives as a String and passes straight through, keeping any spaces
            ' or mixed case exactly as given.
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the image flag; Boolean False gives "False" and Int32 0 gives "0", two spellings
    ''' for the same setting.
    ''' </summary>
    Public Function LabelImage_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the print flag, with the same String result and "0" fallback as the other flag
    ''' readers.
    ''' </summary>
    Public Function LabelPrint_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' A numeric resolution such as an Int32 300 converts to "300" in the Try and returns there, so
    ''' numeric and text sources both end up as digit strings.
    ''' </summary>
    Public Function LabelPrinterResolution_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ' A null resolution becomes "0", which differs from the empty string VerifyNullValues
            ' would give the property itself.
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Template readers return the source text unchanged on success, so a null template field
    ''' becomes "0" and not an empty template.
    ''' </summary>
    Public Function SheetLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the NC code template, with the same steps as SheetLabelTemplate_.
    ''' </summary>
    Public Function NCCodeLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the material template; a Decimal source would convert to its text form in the
    ''' Try, as would any other listed numeric type.
    ''' </summary>
    Public Function MaterialLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the job template, following the shared conversion steps.
    ''' </summary>
    Public Function JobLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the naming scheme; the text is returned exactly as stored, with no interpretation
    ''' of its contents.
    ''' </summary>
    Public Function PartLabelNamingScheme_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the scrap template, following the same convert-then-fallback steps.
    ''' </summary>
    Public Function ScrapLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the part template; its result pairs with PartLabelNamingScheme_ for part labels.
    ''' </summary>
    Public Function PartLabelTemplate_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the image format; a DBNull format comes back as "0", which is not a format name,
    ''' so callers see a literal zero text.
    ''' </summary>
    Public Function ImageFormat_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the part flag, following the same steps as the other flag readers.
    ''' </summary>
    Public Function PartLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for the NC code flag; the method name keeps the NcCode spelling of its property.
    ''' </summary>
    Public Function NcCodeLabelEnabled_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Reader for Name: a String source passes through, while Nothing in the conversion path and
    ''' DBNull in the fallback path give different results, Nothing and "0" respectively.
    ''' </summary>
    Public Function Name_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function


    ''' <summary>
    ''' Returns text, not an Integer: an Int32 source of 96 yields "96", and a DBNull source yields
    ''' "0", which, once parsed and stored, VerifyNullValues would turn into 96 if it ran again.
    ''' </summary>
    Public Function LabelImageDPI_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim newVal As String = ""

        Try
            newVal = objSourceData

            Return newVal
        Catch ex As Exception
            'Just let the code bleed through.  This is expected if the value isn't in the IF-Then block.
        End Try

        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            newVal = "0"
            '''''''''''''''''''''''''''''''''''''''''''''''
            ' Native database representations go here
            '''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            newVal = objSourceData
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            newVal = objSourceData
        End If

        '''''''''''''''''''''
        ' Return the value
        '''''''''''''''''''''
        Return newVal
    End Function
#End Region

    ''' <summary>
    ''' Declared Shadows, hiding any base member of the same name. Every Boolean flag equal to False
    ''' is set to False again, a LabelImageDPI of 0 becomes 96, and every String property other than
    ''' PrimGUID that Is Nothing becomes empty. Each assignment goes through a setter, so
    ''' PropertyChanged fires even when the value does not change.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        ' For a Boolean, = Nothing compares with False, so this test is true exactly when the flag
        ' is already False; the assignment then only re-raises PropertyChanged, and True is never
        ' changed.
        If Me.SingleLabelEnabled = Nothing Then
            Me.SingleLabelEnabled = False
        End If


        If Me.SheetLabelEnabled = Nothing Then
            Me.SheetLabelEnabled = False
        End If


        If Me.PartLabelEnabled = Nothing Then
            Me.PartLabelEnabled = False
        End If


        If Me.JobLabelEnabled = Nothing Then
            Me.JobLabelEnabled = False
        End If


        If Me.NcCodeLabelEnabled = Nothing Then
            Me.NcCodeLabelEnabled = False
        End If


        If Me.ScrapLabelEnabled = Nothing Then
            Me.ScrapLabelEnabled = False
        End If


        If Me.MaterialLabelEnabled = Nothing Then
            Me.MaterialLabelEnabled = False
        End If


        If Me.BorderEnabled = Nothing Then
            Me.BorderEnabled = False
        End If


        ' LabelImage is a Boolean, so it is defaulted like the label flags, not like the image
        ' strings.
        If Me.LabelImage = Nothing Then
            Me.LabelImage = False
        End If


        ' Integer Nothing is 0, so only a DPI of exactly 0 is replaced: 0 becomes 96, while 300 or
        ' -1 stay unchanged.
        If Me.LabelImageDPI = Nothing Then
            Me.LabelImageDPI = 96
        End If


        If Me.LabelPrint = Nothing Then
            Me.LabelPrint = False
        End If


        ' Strings use Is Nothing rather than = Nothing: in VB, = Nothing also matches an empty
        ' string, whereas Is Nothing matches only a null reference, so an existing empty string is
        ' left alone with no extra notification.
        If Me.LabelPrinter Is Nothing Then
            Me.LabelPrinter = ""
        End If


        If Me.LabelPrinterResolution Is Nothing Then
            Me.LabelPrinterResolution = ""
        End If


        If Me.SheetLabelTemplate Is Nothing Then
            Me.SheetLabelTemplate = ""
        End If


        If Me.NCCodeLabelTemplate Is Nothing Then
            Me.NCCodeLabelTemplate = ""
        End If


        If Me.MaterialLabelTemplate Is Nothing Then
            Me.MaterialLabelTemplate = ""
        End If


        If Me.JobLabelTemplate Is Nothing Then
            Me.JobLabelTemplate = ""
        End If


        If Me.ScrapLabelTemplate Is Nothing Then
            Me.ScrapLabelTemplate = ""
        End If


        If Me.PartLabelTemplate Is Nothing Then
            Me.PartLabelTemplate = ""
        End If


        If Me.PartLabelNamingScheme Is Nothing Then
            Me.PartLabelNamingScheme = ""
        End If


        If Me.ImageFormat Is Nothing Then
            Me.ImageFormat = ""
        End If


        ' Name is included here, so any record built through a constructor has a non-null Name.
        If Me.Name Is Nothing Then
            Me.Name = ""
        End If

    End Sub

#Region "Copy Functions"
    ''' <summary>
    ''' The event that every setter raises with the exact property name as text; handlers attached
    ''' after construction see all later Copy and setter assignments.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Transfers settings from newRecord onto this instance one property at a time through the
    ''' setters, so each line raises PropertyChanged and listeners see the record change field by
    ''' field. PrimGUID is never assigned, so the receiving record keeps its own identifier.
    ''' </summary>
    Public Sub Copy(ByRef newRecord As LabelConfiguration)
        ' Reading from a Nothing newRecord throws here, on the first property, before any value of
        ' this instance has changed.
        Me.SingleLabelEnabled = newRecord.SingleLabelEnabled
        Me.SheetLabelEnabled = newRecord.SheetLabelEnabled
        Me.PartLabelEnabled = newRecord.PartLabelEnabled
        Me.JobLabelEnabled = newRecord.JobLabelEnabled
        Me.NcCodeLabelEnabled = newRecord.NcCodeLabelEnabled
        Me.ScrapLabelEnabled = newRecord.ScrapLabelEnabled
        Me.MaterialLabelEnabled = newRecord.MaterialLabelEnabled
        Me.BorderEnabled = newRecord.BorderEnabled
        Me.LabelImage = newRecord.LabelImage
        ' DPI is copied as is, without the 0-to-96 defaulting, because VerifyNullValues is not
        ' called here.
        Me.LabelImageDPI = newRecord.LabelImageDPI
        Me.LabelPrint = newRecord.LabelPrint
        ' String assignments share the source's string objects; .NET strings are immutable, so a
        ' later reassignment on newRecord does not alter this instance.
        Me.LabelPrinter = newRecord.LabelPrinter
        Me.LabelPrinterResolution = newRecord.LabelPrinterResolution
        Me.SheetLabelTemplate = newRecord.SheetLabelTemplate
        Me.NCCodeLabelTemplate = newRecord.NCCodeLabelTemplate
        Me.MaterialLabelTemplate = newRecord.MaterialLabelTemplate
        Me.JobLabelTemplate = newRecord.JobLabelTemplate
        Me.ScrapLabelTemplate = newRecord.ScrapLabelTemplate
        Me.PartLabelTemplate = newRecord.PartLabelTemplate
        Me.PartLabelNamingScheme = newRecord.PartLabelNamingScheme
        ' Copy does not call VerifyNullValues, so any source string property that was set to
        ' Nothing after its construction stays Nothing on this instance.
        Me.ImageFormat = newRecord.ImageFormat


    End Sub

#End Region

End Class
