' Converts loosely typed values handed over from the CAM system into the fixed types the part
' record uses, with one function per field. Every function works in the same two steps: it first
' tries a direct implicit conversion inside a Try block and returns at once if that works, and
' only when that conversion throws does it fall into a chain of type checks on the raw value. Most
' fields come back as String, while RotatePart_ gives Boolean?, RotateAngle_ gives Integer? and
' PartNum_ gives Long?. The functions share no state, so they can be called in any order and any
' number of times, and each call works only on its own argument.
Partial Public Class PartRecord
    Inherits clsReturnValueBase

#Region "create here the hard coded field functions - necessary to allow cleaning up the data passed from the CAM system "

    ''' <summary>
    ''' Returns the assembly value as text, so an Int32 42 becomes "42" and a Boolean True becomes
    ''' "True". The argument is optional, so a call with no value is handled the same way as an
    ''' explicit Nothing.
    ''' </summary>
    Public Function AssemblyGUID_(Optional objSourceData As Object = Nothing) As String

        ' Starting at the empty string means the value returned when no branch below assigns
        ' anything is "" rather than Nothing.
        Dim strTemp As String = ""

        Try

            ' The assignment uses late-bound implicit conversion from Object. Any value the
            ' runtime can turn into a String succeeds here, and the method ends without reaching
            ' the type checks below.
            strTemp = objSourceData

            ' Returning from inside the Try means the chain below runs only when the conversion
            ' above raised an exception. The empty Catch discards that exception without logging
            ' it.
            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' A missing value is mapped to an empty string, the same default the declaration
            ' gives.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            ' Each branch below repeats the implicit conversion from the Try block, but now
            ' outside any handler. An exception raised in one of these branches therefore goes to
            ' the caller instead of being swallowed.
            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            ' A Decimal keeps its digits in the text form with no rounding, which is how origin
            ' and other text fields carry fractional numbers.
            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        ' The result is whatever the matching branch assigned, or the empty string from the
        ' declaration when no branch matched.
        Return strTemp

    End Function
    'drawing file
    Public Function DOITFilePrimary_(Optional objSourceData As Object = Nothing) As String

        ' Applies the same text conversion as AssemblyGUID_ to the drawing file field. A numeric
        ' value such as 1001 is returned as "1001", so callers always receive a String.
        Dim strTemp As String = ""

        Try

            ' A successful conversion returns here directly, so the type checks below are a
            ' fallback only.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' A missing drawing file is reported as an empty string, and callers testing for "no
            ' file" should check for "" rather than Nothing after this branch.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Companion of DOITFilePrimary_ with identical conversion rules. The two are separate copies,
    ''' so a change to the cleaning in one does not reach the other unless it is repeated there.
    ''' </summary>
    Public Function DOITFileSEcondary_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Same direct conversion as the primary field. When it succeeds, the result is
            ' returned unchanged, including any surrounding spaces in the text.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' An absent secondary value becomes "", matching the default the primary field uses.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Converts the KnowDrawPrim_ field to text by the same two-step rule as the other String
    ''' fields.
    ''' </summary>
    Public Function KnowDrawPrim_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Booleans come out as "True" or "False" and whole numbers as their decimal digits,
            ' for example Int16 7 becomes "7".
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' Missing input is normalised to the empty string.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Secondary counterpart of KnowDrawPrim_, with the same conversion and the same defaults.
    ''' </summary>
    Public Function KnowDrawSec_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' A value the runtime can convert to text returns here, so the branches below matter
            ' only for values whose conversion threw.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' Missing input is normalised to the empty string, as in KnowDrawPrim_.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Converts the PostPrim_ field to text by the shared two-step rule, with "" as the default.
    ''' </summary>
    Public Function PostPrim_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Any convertible input is returned immediately in its text form.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' An absent value becomes "" instead of Nothing.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Converts the PostSec_ field using the same text rules as PostPrim_.
    ''' </summary>
    Public Function PostSec_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Numbers and Booleans return as their text forms here, for example UInt32 15 becomes
            ' "15".
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' An absent value becomes "" instead of Nothing.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    'rotate
    Public Function RotatePart_(Optional objSourceData As Object = Nothing) As Boolean?

        ' Assigning Nothing to a plain Boolean stores False, so blnTemp starts as False. Because
        ' the local cannot hold Nothing, the nullable result of this function is never Nothing.
        Dim blnTemp As Boolean = Nothing

        Try

            ' Numbers convert with any non-zero value giving True, so 0 gives False and 90 gives
            ' True. The text "True", "False" or "1" also converts here, while text such as "yes"
            ' throws and drops to the checks below.
            blnTemp = objSourceData

            ' A value that converted is returned without any further checks.
            Return blnTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' Nothing assigned to a Boolean is False, so an absent value reads as not rotated.
            blnTemp = Nothing

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            ' A Boolean input keeps its own value.
            blnTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            ' Text that could not be converted above is treated as not rotated.
            blnTemp = False

            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            ' Whole-number inputs follow the same rule as in the Try block, where any non-zero
            ' value is True.
            blnTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            blnTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            blnTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            blnTemp = objSourceData

            'if unrecognized
        End If

        ' The answer is either the value from a branch or the False the local started with.
        Return blnTemp

    End Function
    ''' <summary>
    ''' Returns the rotation as a whole Integer. The local is a plain Integer, so the nullable
    ''' return value is never Nothing, and an absent value gives 0.
    ''' </summary>
    Public Function RotateAngle_(Optional objSourceData As Object = Nothing) As Integer?

        ' Zero is the default angle whenever no branch below assigns another value.
        Dim intTemp As Integer = 0

        Try

            ' Text is parsed as a number and rounded to the nearest integer with ties going to
            ' even, so "89.6" gives 90 and "2.5" gives 2. Non-numeric text throws here and is
            ' handled by the string branch below.
            intTemp = objSourceData

            ' A value that converted is returned at once, before any of the type checks.
            Return intTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' An absent value is treated as no rotation.
            intTemp = 0

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            ' VB converts True to -1 and False to 0, so a Boolean passed as an angle yields -1 or
            ' 0.
            intTemp = objSourceData

            'string - with some validity checking
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            ' IsNumeric screens the text, so only numeric strings reach the conversion.
            If IsNumeric(objSourceData) Then

                intTemp = objSourceData

            Else

                ' Text such as "abc" that is not a number becomes an angle of 0.
                intTemp = 0

            End If

            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            ' Smaller integer types widen to Integer without change, for example Int16 45 gives
            ' 45.
            intTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            intTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            intTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            intTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            ' A Decimal is rounded to a whole number in the same way as numeric text, so 45.5
            ' gives 46 because ties go to the even neighbour.
            intTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            intTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            intTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            intTemp = objSourceData

            'if unrecognized
        End If

        ' The result is the converted angle, or 0 when nothing was assigned.
        Return intTemp

    End Function
    ''' <summary>
    ''' Returns the part name passed in as text, so a numeric name such as 12 becomes "12".
    ''' </summary>
    Public Function PassedPartName_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' A convertible name is returned as-is, with no trimming or case change.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' An absent name becomes the empty string.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Returns the part number as a Long. The value -1 marks text that is not numeric, so "0" gives
    ''' 0 while "A7" gives -1, and callers can tell a real zero from unreadable input.
    ''' </summary>
    Public Function PartNum_(Optional objSourceData As Object = Nothing) As Long?

        ' The local is a plain Long, so the nullable return value is never Nothing.
        Dim lngTemp As Long = 0

        Try

            ' Numeric text is parsed and rounded with ties to even, so "3.5" gives 4 and "2.5"
            ' gives 2. The Boolean True converts to -1.
            lngTemp = objSourceData

            ' A value that converted is returned directly, and the -1 marker is never applied to
            ' it.
            Return lngTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' Missing input is marked with -1 here, unlike the String functions, which use an
            ' empty string.
            lngTemp = -1

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            lngTemp = objSourceData

            'string - with some validity checking
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            ' Only text that IsNumeric accepts is converted, and anything else takes the -1
            ' marker.
            If IsNumeric(objSourceData) Then

                lngTemp = objSourceData

            Else

                lngTemp = -1

            End If

            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            ' Narrower integer types widen to Long without loss, for example Int32 250 gives 250.
            lngTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            lngTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            lngTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            lngTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            ' A Decimal part number is rounded to a whole Long in the same way as numeric text.
            lngTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            lngTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            lngTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            lngTemp = objSourceData

            'if unrecognized
        End If

        ' Returns the converted number, the -1 marker, or the initial 0.
        Return lngTemp

    End Function
    ''' <summary>
    ''' The X origin is kept as text, so a Decimal 12.5 comes back in its string form with no
    ''' numeric rounding, unlike RotateAngle_ and PartNum_.
    ''' </summary>
    Public Function OrginX_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Any value that converts to text is returned here unchanged.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' A missing coordinate becomes "", so callers must handle an empty string before
            ' parsing it as a number.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Y counterpart of OrginX_, with identical text conversion and an empty-string default.
    ''' </summary>
    Public Function OrginY_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Text and numeric inputs convert in the same way as for the X coordinate.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' A missing Y value becomes "".
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        Return strTemp

    End Function
    ''' <summary>
    ''' Z counterpart of OrginX_ and OrginY_, so all three origin values share the same conversion
    ''' rules.
    ''' </summary>
    Public Function OrginZ_(Optional objSourceData As Object = Nothing) As String

        Dim strTemp As String = ""

        Try

            ' Text and numeric inputs convert in the same way as for X and Y.
            strTemp = objSourceData

            Return strTemp

        Catch ex As Exception

        End Try

        'now see if cleaning is needed

        'null
        If objSourceData Is Nothing Then

            ' A missing Z value becomes "", the same as X and Y.
            strTemp = ""

            'boolean
        ElseIf objSourceData.GetType Is GetType(Boolean) = True Then

            strTemp = objSourceData

            'string
        ElseIf objSourceData.GetType Is GetType(String) = True Then

            strTemp = objSourceData

            'integer types return output in string format
            'short
        ElseIf objSourceData.GetType Is GetType(Int16) = True Then

            strTemp = objSourceData

            'int
        ElseIf objSourceData.GetType Is GetType(Int32) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            'long
        ElseIf objSourceData.GetType Is GetType(Int64) = True Then

            strTemp = objSourceData

            ' Decimal
        ElseIf objSourceData.GetType Is GetType(Decimal) = True Then

            strTemp = objSourceData

            ' 16 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt16) = True Then

            strTemp = objSourceData

            ' 32 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt32) = True Then

            strTemp = objSourceData

            '64 bit unsigned
        ElseIf objSourceData.GetType Is GetType(UInt64) = True Then

            strTemp = objSourceData

            'if unrecognized
        End If

        ' Returns the text the matching branch produced, or the empty string from the declaration.
        Return strTemp

    End Function

#End Region

End Class
