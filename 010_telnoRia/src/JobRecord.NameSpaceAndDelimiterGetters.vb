' Resolves the values of job settings for a record. Each function takes an optional raw value and
' returns it as the setting's type: a Date, an Int64, a Boolean or a String. When no value is
' passed, it returns a fallback, usually the matching property of objJobDefaults, but the current
' time for DateUpdated_ and False for Imported_. Every function except DateUpdated_ runs two Try
' blocks in order. The first tries VB's late-bound conversion and returns at once when it
' succeeds. The second supplies the fallback for Nothing, or checks the runtime type when the
' conversion threw. Errors in the second block are passed to objExceptHandle, and the function
' still returns its local value, so the Date, Int64 and Boolean results always hold a value
' despite their nullable types.
Imports System.ComponentModel
Imports rcGlobalExceptionHandler
Imports System.Data.Entity

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    rem ------------------------------------------------------ Module Level Variables ---------------------

    rem ---------------------------------------------------- Property GET SET ------------------------
    Public Function DateUpdated_(Optional ByVal objSourceData As Object = Nothing) As Date?
        ' dtm starts as Date.MinValue, and that is what comes back for any input other than
        ' Nothing that is not a boxed Date.
        Dim dtm As Date

        Try

            ' Nothing means no value was supplied, so the current local time from Now is stamped
            ' instead.
            If objSourceData Is Nothing Then
                dtm = Now

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                ElseIf objSourceData.GetType Is GetType(Date) Then
                    ' Only a boxed Date is copied. A date written as text matches the String
                    ' branch, which assigns nothing, so it gives Date.MinValue and is not parsed.
                    ' The Boolean, String, Int16, Int32 and Int64 branches all leave dtm
                    ' unchanged.
                    dtm = CType(objSourceData, Date)
                End If

            End If
        Catch ex As Exception
            ' The exception is handed on with the declaring class's full name and this method's
            ' name, both read by reflection. dtm is still returned after this.
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return dtm
    End Function

    Public Function DefaultQty_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        ' intRet starts at 0 and keeps that value whenever a conversion throws, because a failed
        ' assignment leaves the variable unchanged.
        Dim intRet As Int64 = 0

        Try
            ' Any value other than Nothing that VB's late-bound conversion accepts returns here,
            ' so the type checks below run only for Nothing or when this conversion throws. True
            ' gives -1 and False gives 0. A numeric string is rounded to even, so "2.5" gives 2
            ' and "3.7" gives 4.
            intRet = objSourceData

            ' Nothing converts to 0 above without an error, so this test, and not the conversion,
            ' is what sends Nothing on to the defaults lookup below.
            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        ' Reached only for Nothing, or for a value the conversion rejected, such as "abc" or a
        ' numeric string too large for Int64, such as "1E30".
        Try

            ' objJobDefaults.DefaultQty is converted to Int64 on assignment. If objJobDefaults is
            ' not set, the exception is reported below and 0 is returned.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.DefaultQty

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A non-numeric string such as "abc" gets here after its first conversion
                    ' threw, and it gives 0 with no report. A string that IsNumeric accepts but
                    ' Int64 cannot hold, such as "1E30", throws again on the next line, is
                    ' reported, and also gives 0.
                    If IsNumeric(objSourceData) Then
                        intRet = objSourceData
                    Else
                        intRet = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            ' Every path that throws inside this block leaves intRet at 0, so any reported error
            ' returns 0.
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' The result always has a value, so a caller cannot tell an explicit 0 from a rejected
        ' input.
        Return intRet
    End Function


    ''' <summary>
    ''' Same shape as DefaultQty_. A convertible value other than Nothing returns at once from
    ''' the first Try, and anything else reaches the second Try.
    ''' </summary>
    Public Function NameSpace1_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        ' Stays 0 when a conversion fails, as in DefaultQty_.
        Dim intRet As Int64 = 0

        Try
            intRet = objSourceData

            ' Nothing becomes 0 above without an error, so only this test lets it reach the
            ' NameSpace1 default below.
            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.NameSpace1, converted to Int64 on assignment.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.NameSpace1

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' Unlike DefaultQty_, there is no IsNumeric test here. A string that failed
                    ' the first conversion, such as "abc", throws again on this line, so it is
                    ' reported through objExceptHandle before 0 is returned.
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            ' After a report, intRet is still 0 on every path that reaches this point.
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Always holds a value. For example, 7 or "7" gives 7, "6.5" gives 6 (rounded to even),
        ' and "x" gives 0.
        Return intRet
    End Function


    ''' <summary>
    ''' Same two-step resolution as NameSpace1_, with objJobDefaults.NameSpace2 as the fallback for
    ''' Nothing. For example, "12" returns 12 from the first Try, while "ab" returns 0 after a
    ''' report.
    ''' </summary>
    Public Function NameSpace2_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        Dim intRet As Int64 = 0

        Try
            intRet = objSourceData

            ' Only values that convert without error and are not Nothing return here.
            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.NameSpace2

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A string reaches this line only after its conversion has already failed, so
                    ' it throws again and is reported.
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return intRet
    End Function


    ''' <summary>
    ''' Same two-step resolution as NameSpace1_, with objJobDefaults.NameSpace3 as the fallback. For
    ''' example, False gives 0 and True gives -1 from the first Try.
    ''' </summary>
    Public Function NameSpace3_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        Dim intRet As Int64 = 0

        Try
            intRet = objSourceData

            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.NameSpace3. An unset objJobDefaults is reported and
            ' gives 0.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.NameSpace3

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A non-numeric string that failed above fails again here, is reported, and
                    ' gives 0.
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return intRet
    End Function


    ''' <summary>
    ''' Same two-step resolution as NameSpace1_, with objJobDefaults.NameSpace4 as the fallback for
    ''' Nothing. For example, the Int16 value 3 gives 3 from the first Try.
    ''' </summary>
    Public Function NameSpace4_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        Dim intRet As Int64 = 0

        Try
            intRet = objSourceData

            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.NameSpace4, converted to Int64 on assignment.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.NameSpace4

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A string that failed the first conversion throws again here and is reported,
                    ' leaving 0.
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return intRet
    End Function


    ''' <summary>
    ''' Same two-step resolution as NameSpace1_, with objJobDefaults.NameSpace5 as the fallback. For
    ''' example, "7.5" gives 8, because the conversion rounds to even.
    ''' </summary>
    Public Function NameSpace5_(Optional ByVal objSourceData As Object = Nothing) As Int64?
        Dim intRet As Int64 = 0

        Try
            intRet = objSourceData

            If objSourceData IsNot Nothing Then Return intRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.NameSpace5. An unset objJobDefaults is reported, and 0
            ' is returned.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                intRet = Me.objJobDefaults.NameSpace5

            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A string that failed above throws again here and is reported, so the result
                    ' is 0.
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    intRet = objSourceData
                End If

            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return intRet
    End Function


    Public Function Imported_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' bliRet starts as False and keeps that value whenever a conversion throws.
        Dim bliRet As Boolean

        Try
            ' Late-bound conversion passes True and False through. Numbers give True when non-zero
            ' and False when zero. The strings "True" and "False" and numeric strings such as "0"
            ' or "2" are parsed, and Nothing gives False.
            bliRet = objSourceData
            ' Unlike the other Boolean functions, this returns for Nothing as well, so Nothing
            ' gives False here and no default is looked up.
            Return bliRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        ' Reached only when the conversion above threw, for example for "abc". No branch below
        ' assigns for a string, so such input returns False with no report.
        Try

            If objSourceData Is Nothing Then
                bliRet = False
            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    bliRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Always holds a value, and it is False for every input the conversion rejected.
        Return bliRet
    End Function

    ''' <summary>
    ''' Resolves a Boolean setting, using objJobDefaults.DXFLaser when no value is given. For
    ''' example, 1 or "True" gives True and 0 gives False.
    ''' </summary>
    Public Function DXFLaser_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bliRet As Boolean

        Try
            bliRet = objSourceData
            ' Nothing converts to False above without an error, so this test is what lets Nothing
            ' fall through to the default.
            If objSourceData IsNot Nothing Then Return bliRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' The default is converted to Boolean on assignment. If objJobDefaults is not set, the
            ' exception is reported and False is returned.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                bliRet = Me.objJobDefaults.DXFLaser
            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' A string that failed the first conversion matches the empty String branch
                    ' below, so it gives False with no report.
                    bliRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Always holds a value. Rejected input gives False, because the failed assignment left
        ' bliRet unchanged.
        Return bliRet
    End Function


    ''' <summary>
    ''' Same pattern as DXFLaser_, with objJobDefaults.DontInventoryScrap as the fallback for
    ''' Nothing.
    ''' </summary>
    Public Function DontInventoryScrap_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bliRet As Boolean

        Try
            bliRet = objSourceData
            ' Only Nothing, or input that fails conversion, goes past this point.
            If objSourceData IsNot Nothing Then Return bliRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.DontInventoryScrap, converted to Boolean. An unset
            ' objJobDefaults is reported and gives False.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                bliRet = Me.objJobDefaults.DontInventoryScrap
            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    bliRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' For example, "abc" returns False here without any report.
        Return bliRet
    End Function

    ''' <summary>
    ''' Same pattern as DXFLaser_, with objJobDefaults.SaveNest as the fallback for Nothing.
    ''' </summary>
    Public Function SaveNest_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bliRet As Boolean

        Try
            bliRet = objSourceData
            If objSourceData IsNot Nothing Then Return bliRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.SaveNest. Other values that reach this block keep False
            ' unless they are Booleans.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                bliRet = Me.objJobDefaults.SaveNest
            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    bliRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return bliRet
    End Function

    ''' <summary>
    ''' Same pattern as DXFLaser_, with objJobDefaults.SaveAnestParts as the fallback for Nothing.
    ''' </summary>
    Public Function SaveAnestParts_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bliRet As Boolean

        Try
            bliRet = objSourceData
            If objSourceData IsNot Nothing Then Return bliRet

        Catch ex As Exception
            rem Do Nothing.
        End Try


        Try

            ' Nothing takes objJobDefaults.SaveAnestParts, converted to Boolean on assignment.
            If objSourceData Is Nothing Then
                'Value from defaults database.
                bliRet = Me.objJobDefaults.SaveAnestParts
            Else
                'Its a value type
                If objSourceData.GetType Is GetType(Boolean) Then
                    bliRet = objSourceData
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Always holds a value, and it is False for input that fails conversion.
        Return bliRet
    End Function


    Public Function Delimiter2_(Optional ByVal objSourceData As Object = Nothing) As String
        ' Starts as the empty string, which is returned when the conversion throws and the input
        ' matches no assigning branch below.
        Dim strReturnValue As String = ""

        Try
            ' Numbers and Booleans become their string form here, so True gives "True" and 12
            ' gives "12". The function returns at once for those inputs, and the branches
            ' below run only for Nothing or when the conversion to String throws.
            If objSourceData IsNot Nothing Then
                strReturnValue = objSourceData
                Return strReturnValue
            End If

        Catch ex As Exception
        End Try

        ' Reached for Nothing, or when the value has no conversion to String. Such an object
        ' matches no branch that assigns, so it returns the empty string without a report.
        Try

            If objSourceData Is Nothing Then
                ' Nothing takes objJobDefaults.Delimiter2 as it is, with no conversion or
                ' trimming.
                strReturnValue = Me.objJobDefaults.Delimiter2
            Else

                If objSourceData.GetType Is GetType(Boolean) Then

                ElseIf objSourceData.GetType Is GetType(String) Then
                    strReturnValue = objSourceData

                ElseIf objSourceData.GetType Is GetType(Int16) Then

                ElseIf objSourceData.GetType Is GetType(Int32) Then

                ElseIf objSourceData.GetType Is GetType(Int64) Then

                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    strReturnValue = objSourceData
                End If
            End If
        Catch ex As Exception
            ' Reports only failures of the default lookup or type checks. The empty string, or
            ' whatever was assigned before the failure, is still returned.
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Same pattern as Delimiter2_, with objJobDefaults.Delimiter3 as the fallback for Nothing. For
    ''' example, 5 gives "5" and True gives "True".
    ''' </summary>
    Public Function Delimiter3_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""

        Try
            ' Nothing is tested before any conversion, so it goes straight to the default without
            ' a conversion being tried.
            If objSourceData IsNot Nothing Then
                strReturnValue = objSourceData
                Return strReturnValue
            End If

        Catch ex As Exception
        End Try

        Try

            If objSourceData Is Nothing Then
                ' Nothing takes objJobDefaults.Delimiter3 unchanged.
                strReturnValue = Me.objJobDefaults.Delimiter3
            Else

                If objSourceData.GetType Is GetType(Boolean) Then

                ElseIf objSourceData.GetType Is GetType(String) Then
                    strReturnValue = objSourceData

                ElseIf objSourceData.GetType Is GetType(Int16) Then

                ElseIf objSourceData.GetType Is GetType(Int32) Then

                ElseIf objSourceData.GetType Is GetType(Int64) Then

                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    strReturnValue = objSourceData
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' The empty string is returned only when the input could not be turned into text and was
        ' not Nothing.
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Same pattern as Delimiter2_, with objJobDefaults.Delimiter4 as the fallback for Nothing.
    ''' </summary>
    Public Function Delimiter4_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""

        Try
            If objSourceData IsNot Nothing Then
                strReturnValue = objSourceData
                Return strReturnValue
            End If

        Catch ex As Exception
        End Try

        Try

            If objSourceData Is Nothing Then
                ' Nothing takes objJobDefaults.Delimiter4 unchanged.
                strReturnValue = Me.objJobDefaults.Delimiter4
            Else

                If objSourceData.GetType Is GetType(Boolean) Then

                ElseIf objSourceData.GetType Is GetType(String) Then
                    strReturnValue = objSourceData

                ElseIf objSourceData.GetType Is GetType(Int16) Then

                ElseIf objSourceData.GetType Is GetType(Int32) Then

                ElseIf objSourceData.GetType Is GetType(Int64) Then

                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    strReturnValue = objSourceData
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue
    End Function


    ''' <summary>
    ''' Same pattern as Delimiter2_, with objJobDefaults.Delimiter5 as the fallback for Nothing. For
    ''' example, the Decimal 1.5 gives its string form from the first Try.
    ''' </summary>
    Public Function Delimiter5_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""

        Try
            If objSourceData IsNot Nothing Then
                strReturnValue = objSourceData
                Return strReturnValue
            End If

        Catch ex As Exception
        End Try

        Try

            If objSourceData Is Nothing Then
                ' Nothing takes objJobDefaults.Delimiter5. If objJobDefaults is not set, the
                ' exception is reported and the empty string is returned.
                strReturnValue = Me.objJobDefaults.Delimiter5
            Else

                If objSourceData.GetType Is GetType(Boolean) Then

                ElseIf objSourceData.GetType Is GetType(String) Then
                    strReturnValue = objSourceData

                ElseIf objSourceData.GetType Is GetType(Int16) Then

                ElseIf objSourceData.GetType Is GetType(Int32) Then

                ElseIf objSourceData.GetType Is GetType(Int64) Then

                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    strReturnValue = objSourceData
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Holds the converted text, the default, or the empty string, depending on which path ran
        ' above.
        Return strReturnValue
    End Function


End Class
