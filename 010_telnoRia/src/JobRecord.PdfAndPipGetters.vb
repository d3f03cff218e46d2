' Turns an optional value from the caller into a typed job setting, falling back to the job's
' defaults when no value is given. Each public method takes one Object: with no argument it reads
' the matching member of objJobDefaults; otherwise it matches the value's exact runtime type
' against a short list and uses VB's late-bound conversion into a local of the return type. Any
' type not handled leaves that local at its initial value, which is 0, "", False or, for
' PinTrimAmount_, the job default. The methods share only objJobDefaults and objExceptHandle and
' never call one another, so the only order needed is that objJobDefaults is set before a call
' with no argument. Exceptions inside each Try are reported through objExceptHandle and the
' initial value is returned instead, so the nullable return types never carry Nothing from these
' methods.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports rcGlobalExceptionHandler

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Any value other than Nothing that converts to String returns here unchanged. Only Nothing,
    ''' which takes the job default, or a value whose conversion to String throws reaches the
    ''' second block.
    ''' </summary>
    Public Overloads Function TNPOutputConfig_(Optional objSourceData As Object = Nothing) As String
        ' Starts empty so that a value whose conversion throws leaves "" as the result.
        Dim strReturnValue As String = ""
        Try
            ' Late-bound narrowing conversion: True becomes "True" and 12 becomes "12". An object
            ' with no conversion to String throws here, and the empty Catch sends it on to the
            ' second block without logging it.
            strReturnValue = objSourceData
            ' Tests the source, not the result, so any non-Nothing input that converted returns
            ' here, even when its text is empty.
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
        End Try

        ' Reached only with Nothing or with a value that failed the conversion above. None of the
        ' listed types fails that conversion, so the type branches below never change the result,
        ' and it stays "".
        Try

            If objSourceData Is Nothing Then
                ' The only path that reads the job default; a failure here, such as objJobDefaults
                ' being Nothing, is logged by the Catch below.
                strReturnValue = Me.objJobDefaults.TNPOutputConfig
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                strReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception
            ' Reflection supplies the declaring type's full name and the current method's name, so
            ' the report identifies this class and method without literal strings.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Returns the caller's value as a Long, or the job's SPCSmallPartZone default when called with
    ''' no argument. Types are matched exactly, so Double, Single, Byte, DBNull and other unlisted
    ''' types leave 0.
    ''' </summary>
    Public Function SPCSMallPartZone_(Optional objSourceData As Object = Nothing) As Long
        ' A failed assignment never replaces this 0, so it is the result for unmatched types and
        ' for any conversion that throws.
        Dim lngReturnValue As Long = 0

        Try

            If objSourceData Is Nothing Then
                lngReturnValue = objJobDefaults.SPCSmallPartZone
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' VB converts True to -1 and False to 0.
                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' IsNumeric screens the text so "abc" gives 0 without raising. Numeric text with a
                ' fraction is rounded half to even, so "12.5" gives 12 and "13.5" gives 14.
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal also rounds half to even, so 2.5D gives 2. A value beyond the Long range
                ' throws OverflowException, which is logged and leaves 0.
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception
            ' Logging takes the place of rethrowing, so callers see 0 and never the exception.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return lngReturnValue
    End Function

    ''' <summary>
    ''' The local is a plain Decimal, so the Decimal? result is never Nothing. No argument gives the
    ''' job's SPCPercentExtension default.
    ''' </summary>
    Public Function SPCPercentExtension_(Optional objSourceData As Object = Nothing) As Decimal?
        ' Stays 0 for Double, Single and other unlisted types, and for any conversion that throws.
        Dim decReturnValue As Decimal = 0
        Try

            If objSourceData Is Nothing Then
                decReturnValue = Me.objJobDefaults.SPCPercentExtension
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' True becomes -1 and False becomes 0.
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Numeric text keeps its fraction, so "2.75" gives 2.75.
                    decReturnValue = objSourceData
                Else
                    decReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                ' Any Long fits in a Decimal, so this branch cannot overflow.
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                decReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return decReturnValue
    End Function

    ''' <summary>
    ''' Never returns Nothing despite the nullable type. Nothing takes the job default; Double
    ''' and other unlisted types leave 0.
    ''' </summary>
    Public Function AccNDec_(Optional objSourceData As Object = Nothing) As Integer?
        ' Stays 0 for unmatched types and when a conversion throws.
        Dim intReturnValue As Integer = 0
        Try

            If objSourceData Is Nothing Then
                intReturnValue = Me.objJobDefaults.AccNDec
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' True gives -1 and False gives 0.
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Fractions round half to even, so "2.5" gives 2 and "3.5" gives 4. Text
                    ' beyond the Integer range overflows, is logged, and gives 0.
                    intReturnValue = objSourceData
                Else
                    intReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                ' A Long above 2147483647 or below -2147483648 throws OverflowException, which is
                ' logged and leaves 0.
                intReturnValue = objSourceData

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Rounds half to even, so 7.5D gives 8 and 6.5D gives 6.
                intReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return intReturnValue
    End Function

    ''' <summary>
    ''' Returns the job's BridgeOverride default when there is no argument, a String as it is, and a
    ''' Decimal as its text. Boolean, Short, Integer and Long reach empty branches and give "", as
    ''' do unlisted types.
    ''' </summary>
    Public Function BridgeOverride_(Optional objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""
        Try

            If objSourceData Is Nothing Then
                strReturnValue = Me.objJobDefaults.BridgeOverride
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' The text is passed through unchanged, including an empty string.
                strReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal is the only numeric type turned into text here, so 12 as an Integer
                ' gives "" while 12D gives its text form.
                strReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Same conversion rules as SPCPercentExtension_, but no argument reads the job's ClusterBridge
    ''' default. The result is never Nothing.
    ''' </summary>
    Public Function ClusterBridge_(Optional objSourceData As Object = Nothing) As Decimal?
        Dim decReturnValue As Decimal = 0
        Try

            If objSourceData Is Nothing Then
                decReturnValue = Me.objJobDefaults.ClusterBridge
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' True gives -1 and False gives 0.
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Non-numeric text was sent to the branch below, so only text that IsNumeric
                    ' accepts is converted here, keeping its fraction.
                    decReturnValue = objSourceData
                Else
                    decReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                decReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return decReturnValue
    End Function


    ''' <summary>
    ''' Never returns Nothing. A flag taken from a Boolean reads -1 for True and 0 for False.
    ''' Double and other unlisted types leave 0; a Long above 2147483647 overflows, is logged, and
    ''' gives 0.
    ''' </summary>
    Public Function ForceSquare_(Optional objSourceData As Object = Nothing) As Integer?
        Dim intReturnValue As Integer = 0
        Try

            If objSourceData Is Nothing Then
                ' If reading the default throws, the Catch logs it and 0 is returned.
                intReturnValue = Me.objJobDefaults.ForceSquare
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Fractions round half to even, so "1.5" gives 2 and "0.5" gives 0.
                    intReturnValue = objSourceData
                Else
                    intReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal input rounds the same way, so 2.5D gives 2.
                intReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return intReturnValue
    End Function


    ''' <summary>
    ''' Same conversion rules as ForceSquare_: True gives -1, unlisted types including Double give
    ''' 0, and an out-of-range Long is logged and gives 0.
    ''' </summary>
    Public Function FlattenSpline_(Optional objSourceData As Object = Nothing) As Integer?
        Dim intReturnValue As Integer = 0
        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's FlattenSpline default; a failure here is logged and
                ' gives 0.
                intReturnValue = Me.objJobDefaults.FlattenSpline
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Rounds half to even, so "4.5" gives 4; text outside the Integer range is
                    ' logged and gives 0.
                    intReturnValue = objSourceData
                Else
                    intReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal rounds half to even, so 3.5D gives 4.
                intReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return intReturnValue
    End Function

    Public Overloads Function PIPNoCutLayer_(Optional objSourceData As Object = Nothing) As String
        ' The function name acts as the result variable, so whatever it holds when the Try ends is
        ' returned. Starting at "" makes that the result for Boolean, Short, Integer, Long and
        ' unlisted inputs.
        PIPNoCutLayer_ = ""
        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's PIPNoCutLayer default.
                PIPNoCutLayer_ = Me.objJobDefaults.PIPNoCutLayer
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                PIPNoCutLayer_ = objSourceData
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' A Decimal is turned into its text form; the Integer types above are not.
                PIPNoCutLayer_ = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Same conversion rules as SPCPercentExtension_, with the job's NestHeaderTextHeight as the
    ''' default. The result is never Nothing.
    ''' </summary>
    Public Overloads Function NestHeaderTextHeight_(Optional objSourceData As Object = Nothing) As Decimal?
        Dim decReturnValue As Decimal = 0
        Try

            If objSourceData Is Nothing Then
                decReturnValue = Me.objJobDefaults.NestHeaderTextHeight
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' True gives -1 and False gives 0.
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Numeric text keeps its fraction.
                    decReturnValue = objSourceData
                Else
                    decReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                decReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return decReturnValue
    End Function

    Public Function PrintNestPDF_(Optional objSourceData As Object = Nothing) As Boolean?
        ' An uninitialised Boolean is False, which becomes the result for String, Short, Integer,
        ' Long, Decimal and any other type, so only a Boolean input or the default can give True.
        Dim blnReturnValue As Boolean

        Try

            If objSourceData Is Nothing Then
                blnReturnValue = Me.objJobDefaults.PrintNestPDF
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' The only input that passes through; numeric inputs such as 1 give False rather
                ' than True.
                blnReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        ' The Boolean? result is never Nothing because the local is a plain Boolean.
        Return blnReturnValue
    End Function

    Public Function PrintSinglePDF_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim blnReturnValue As Boolean

        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's PrintSinglePDF default; if that throws, the error is
                ' logged and False is returned.
                blnReturnValue = Me.objJobDefaults.PrintSinglePDF
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' Only a Boolean input is taken; String and numeric inputs reach empty branches
                ' and leave False.
                blnReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return blnReturnValue
    End Function

    Public Function PrintMaterialUsagePDF_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim blnReturnValue As Boolean

        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's PrintMaterialUsagePDF default; if that throws, the
                ' error is logged and False is returned.
                blnReturnValue = Me.objJobDefaults.PrintMaterialUsagePDF
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' Only a Boolean input is taken; every other type leaves False.
                blnReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Never returns Nothing. True gives -1, non-numeric text and unlisted types including Double
    ''' give 0, and a Long above 2147483647 is logged and gives 0.
    ''' </summary>
    Public Function CombinePDFs_(Optional objSourceData As Object = Nothing) As Integer?
        Dim intReturnValue As Integer = 0
        Try

            If objSourceData Is Nothing Then
                intReturnValue = Me.objJobDefaults.CombinePDFs
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Fractions round half to even, so "0.5" gives 0 and "1.5" gives 2.
                    intReturnValue = objSourceData
                Else
                    intReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal rounds half to even, so 0.5D gives 0.
                intReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return intReturnValue
    End Function

    Public Overloads Function PinTrimAmount_(Optional objSourceData As Object = Nothing) As String
        ' Read before the Try, so a failure reading the default is not logged here and reaches the
        ' caller. This default also stays the result for Boolean and for unlisted types such as
        ' Double.
        PinTrimAmount_ = Me.objJobDefaults.PinTrimAmount
        Try

            If objSourceData Is Nothing Then
                ' Reads the same default that was already assigned above the Try.
                PinTrimAmount_ = Me.objJobDefaults.PinTrimAmount
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                PinTrimAmount_ = objSourceData
            ElseIf objSourceData.GetType Is GetType(Short) Then
                ' The whole-number types become their digit text, so 5 gives "5".
                PinTrimAmount_ = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                PinTrimAmount_ = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                PinTrimAmount_ = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' A Decimal becomes its text form, as in the other string getters.
                PinTrimAmount_ = objSourceData
            End If

        Catch ex As Exception
            ' After a logged exception the function returns what it last held, which is the job
            ' default unless a branch had already assigned a value.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Never returns Nothing. True gives -1 and False 0; numeric text rounds half to even; Double
    ''' and other unlisted types give 0.
    ''' </summary>
    Public Function PIPEnabled_(Optional objSourceData As Object = Nothing) As Integer?
        Dim intReturnValue As Integer = 0
        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's PIPEnabled default; a failure here is logged and
                ' gives 0.
                intReturnValue = Me.objJobDefaults.PIPEnabled
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    intReturnValue = objSourceData
                Else
                    intReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                ' A Long outside the Integer range throws OverflowException, which is logged and
                ' leaves 0.
                intReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal rounds half to even, so 1.5D gives 2 and 0.5D gives 0.
                intReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return intReturnValue
    End Function

    ''' <summary>
    ''' Same rules as SPCPercentExtension_, with PIPArea as the default: True gives -1, numeric text
    ''' keeps its fraction, and unlisted types give 0. The result is never Nothing.
    ''' </summary>
    Public Function PIPArea_(Optional objSourceData As Object = Nothing) As Decimal?
        Dim decReturnValue As Decimal = 0
        Try

            If objSourceData Is Nothing Then
                decReturnValue = Me.objJobDefaults.PIPArea
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' Only text that IsNumeric accepts reaches this conversion.
                    decReturnValue = objSourceData
                Else
                    decReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Long) Then
                decReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                decReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return decReturnValue
    End Function

    Public Function PIPLayer_(Optional objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""
        Try

            If objSourceData Is Nothing Then
                ' No argument reads the job's PIPLayer default.
                strReturnValue = Me.objJobDefaults.PIPLayer
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' A String input is returned unchanged; Boolean, Short, Integer and Long inputs
                ' reach empty branches and give "".
                strReturnValue = objSourceData
            ElseIf objSourceData.GetType Is GetType(Short) Then
            ElseIf objSourceData.GetType Is GetType(Integer) Then
            ElseIf objSourceData.GetType Is GetType(Long) Then
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' A Decimal input is returned as its text form.
                strReturnValue = objSourceData
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return strReturnValue
    End Function

End Class
