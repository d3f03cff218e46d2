' Converts loosely typed source values into the Boolean, Decimal, Int64 and String settings of a
' job record, and falls back to the job defaults when no value is given. Every getter works in two
' stages. First it tries a direct Visual Basic conversion and returns that result at once if the
' source is not Nothing. Second, it runs a type switch, which is reached only when the source is
' Nothing or when the conversion threw. Nothing picks the matching member of objJobDefaults. A
' failed conversion usually leaves the local at its starting value of False, 0 or "". Only
' exceptions from the second stage go to bsGlobals.objExceptHandle.
Imports rcGlobalExceptionHandler.modErrorHandler
Imports telnoRia.rc_hr.Classes

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Resolves the common-line flag. Any non-Nothing source that CBool accepts is returned as
    ''' converted: True, 1 or "True" give True, and 0 or "False" give False. The Boolean? result
    ''' always has a value, because every Return hands back a non-nullable local.
    ''' </summary>
    Public Function CommonLine_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        ' result starts as False and keeps that value when CBool throws. So an input it cannot
        ' convert, such as the string "yes", yields False rather than the job default.
        Dim result As Boolean
        Try
            ' CBool(Nothing) gives False without throwing. The Nothing check on the next line, not
            ' an exception, is what sends Nothing on to the default lookup.
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        ' Reached when the source is Nothing or after the direct conversion threw. Any such exception is dropped without
        ' logging, and the runtime type is checked instead.
        Try
            If objSourceData Is Nothing Then
                ' This is the one path that reads the job default. If reading it throws, the
                ' handler below logs the exception and False is returned.
                result = objJobDefaults.CommonLine

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            ' Reflection supplies the declaring type's full name and this method's name, so the
            ' same line works in every getter. The Catch block does not rethrow, so result is
            ' still returned afterwards.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like CommonLine_, but against objJobDefaults.NestAndCodeSinglePart. A DBNull.Value
    ''' source makes CBool throw, and DBNull matches none of the type branches, so the result is
    ''' False, not the job default. A caller only gets the default by passing Nothing.
    ''' </summary>
    Public Function NestAndCodeSinglePart_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim result As Boolean
        Try
            ' CBool accepts numbers, so any non-zero numeric source, for example 2 or -0.5,
            ' returns True here.
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The Nothing branch is the only one that changes result for this flag when the
                ' first stage did not return.
                result = objJobDefaults.NestAndCodeSinglePart

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves the rename-layers flag. For example, RenameLayers_(-1) returns True from the first
    ''' stage, and RenameLayers_() with no argument returns objJobDefaults.RenameLayers.
    ''' </summary>
    Public Function RenameLayers_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim result As Boolean
        Try
            ' The value is returned only after the Nothing check, because for Nothing the
            ' conversion has already set result to False, and that must not hide the default.
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is read fresh on each call, so a later change to objJobDefaults
                ' shows up in later results.
                result = objJobDefaults.RenameLayers

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves a Decimal setting. The first stage handles numbers, numeric strings and Booleans by
    ''' normal Visual Basic rules, so True becomes -1 and False becomes 0. The string "12.5" gives
    ''' 12.5 under a culture whose decimal separator is a period.
    ''' </summary>
    Public Function SmallArea_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

        ' The starting 0 is what comes back when the first-stage conversion fails and the type
        ' switch sets nothing, for example for a Date source.
        Dim result As Decimal = 0
        Try
            ' CDec("abc") throws here. The String branch below then finds the text non-numeric and
            ' sets 0.
            result = CDec(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Whatever type objJobDefaults.SmallArea has, it is converted implicitly to
                ' Decimal on assignment.
                result = objJobDefaults.SmallArea

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                result = CDec(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(String) Then
                ' A numeric string outside the Decimal range, such as "1E30", passes IsNumeric.
                ' CDec then throws on the next line as it did in the first stage, and this second
                ' exception is the one that gets logged. result stays 0.
                If IsNumeric(objSourceData) Then
                    result = CDec(objSourceData)

                Else
                    result = 0

                End If
            ElseIf objSourceData.GetType() Is GetType(Int16) Then
                result = CDec(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int32) Then
                result = CDec(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CDec(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CDec(objSourceData)

            End If

        Catch ex As Exception
            ' Logging happens only for faults in the second stage, such as the overflow described
            ' above or an exception while reading the default.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves an Int64 sort setting. CLng rounds fractional input to the nearest whole number,
    ''' with ties going to the even number: 2.5 gives 2, 3.5 gives 4, and "7.5" gives 8.
    ''' </summary>
    Public Function SequenceSort_(Optional ByVal objSourceData As Object = Nothing) As Int64?

        Dim result As Int64 = 0
        Try
            ' A Double beyond the Int64 range, such as 1E+20, makes CLng throw. Double matches no
            ' branch below, so the method returns 0 and logs nothing.
            result = CLng(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is converted implicitly to Int64 on assignment.
                result = objJobDefaults.SequenceSort

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(String) Then
                ' Only numeric text gets a second CLng attempt here. Other text, including an
                ' empty string, gives 0.
                If IsNumeric(objSourceData) Then
                    result = CLng(objSourceData)

                Else
                    result = 0

                End If
            ElseIf objSourceData.GetType() Is GetType(Int16) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int32) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CLng(objSourceData)

            End If

        Catch ex As Exception
            ' Reports the second-stage exception and continues; result still holds its last value.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves the summary-report flag in the same way as the other Boolean getters. The String,
    ''' Int16, Int32 and Int64 branches assign nothing, so for those types the second stage leaves
    ''' result at False.
    ''' </summary>
    Public Function CreateSummaryReport_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim result As Boolean
        Try
            ' Any Int16, Int32 or Int64 converts without error, so integer sources never reach the
            ' type switch.
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing is the only input that produces the configured default.
                result = objJobDefaults.CreateSummaryReport

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves the default filler quantity as Int64. A Short value of 5 returns 5 from the first
    ''' stage. An empty text field makes CLng("") throw, fails IsNumeric, and so returns 0 instead
    ''' of the default.
    ''' </summary>
    Public Function DefaultFillerQty_(Optional ByVal objSourceData As Object = Nothing) As Int64?

        Dim result As Int64 = 0
        Try
            ' True converts to -1 here, so a Boolean source gives a negative quantity.
            result = CLng(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default applies only when the argument is omitted or Nothing is passed.
                result = objJobDefaults.DefaultFillerQty

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(String) Then
                ' IsNumeric allows leading and trailing spaces, so " 12 " is treated as numeric
                ' and converts to 12.
                If IsNumeric(objSourceData) Then
                    result = CLng(objSourceData)

                Else
                    result = 0

                End If
            ElseIf objSourceData.GetType() Is GetType(Int16) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int32) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CLng(objSourceData)

            ElseIf objSourceData.GetType() Is GetType(Int64) Then
                result = CLng(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves the irregular-part flag. Both 1 and -1 give True, and only a zero value, False or
    ''' "False" gives False from the first stage.
    ''' </summary>
    Public Function IsIrregularPart_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim result As Boolean
        Try
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' An exception while reading objJobDefaults.IsIrregularPart is logged, and False
                ' is returned.
                result = objJobDefaults.IsIrregularPart

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves the backside-part flag with the same two stages. Text other than "True" or "False",
    ''' such as "Y", ends as False, with no default and no log entry.
    ''' </summary>
    Public Function HasBacksidePart_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim result As Boolean
        Try
            result = CBool(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' This is the only branch here that uses the job defaults.
                result = objJobDefaults.HasBacksidePart

            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                result = CBool(objSourceData)

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Resolves a label text. For example, 12.5D returns "12.5" with a period decimal separator,
    ''' and True returns "True". Nothing is the only input that returns objJobDefaults.LabelInfo5.
    ''' </summary>
    Public Function LabelInfo5_(Optional ByVal objSourceData As Object = Nothing) As String

        ' "" is returned when CStr throws for a value it cannot convert, such as DBNull.Value.
        ' That value matches no branch below, so the default is not used.
        Dim result As String = ""
        Try
            ' CStr gives "True" or "False" for Booleans and formats numbers using the current
            ' culture. Only Nothing or a value with no string conversion reaches the second stage.
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Whatever objJobDefaults.LabelInfo5 holds is returned unchanged.
                result = objJobDefaults.LabelInfo5

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo6. An empty string is not
    ''' Nothing, so passing "" returns "", not the default.
    ''' </summary>
    Public Function LabelInfo6_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            ' Whitespace is kept as given: " A " returns " A " untrimmed.
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is read on each call.
                result = objJobDefaults.LabelInfo6

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo7. An Int32 of 42 returns "42"
    ''' from the first stage.
    ''' </summary>
    Public Function LabelInfo7_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            ' An object with no string conversion, such as a plain New Object(), makes CStr throw
            ' and ends as "".
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                result = objJobDefaults.LabelInfo7

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo8. Only the first stage
    ''' formats numbers, so the culture active on the calling thread decides how a Decimal appears.
    ''' </summary>
    Public Function LabelInfo8_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default text is used only when no argument is passed or Nothing is passed.
                result = objJobDefaults.LabelInfo8

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo9. A Boolean False returns
    ''' "False", not an empty string.
    ''' </summary>
    Public Function LabelInfo9_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' An exception while reading the default is logged, and "" is returned.
                result = objJobDefaults.LabelInfo9

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo10. A DBNull.Value from a data
    ''' row gives "", so to get the default the caller has to pass Nothing.
    ''' </summary>
    Public Function LabelInfo10_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' This is the only branch where the job default can replace the caller's value.
                result = objJobDefaults.LabelInfo10

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo11. A Long of -3 returns "-3"
    ''' from the first stage.
    ''' </summary>
    Public Function LabelInfo11_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is read fresh on each call, so changes to objJobDefaults show up at
                ' once.
                result = objJobDefaults.LabelInfo11

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LabelInfo5_, defaulting to objJobDefaults.LabelInfo12. Any string input is
    ''' returned exactly as passed, including an empty one.
    ''' </summary>
    Public Function LabelInfo12_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim result As String = ""
        Try
            result = CStr(objSourceData)
            If objSourceData IsNot Nothing Then Return result
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing is the only input that reaches this assignment.
                result = objJobDefaults.LabelInfo12

            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CStr(objSourceData)

            ElseIf objSourceData.GetType Is GetType(Int16) Then

            ElseIf objSourceData.GetType Is GetType(Int32) Then

            ElseIf objSourceData.GetType Is GetType(Int64) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CStr(objSourceData)

            End If

        Catch ex As Exception
            ' Same reporting as every getter above; the method still returns result afterwards.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
        Return result
    End Function

End Class
