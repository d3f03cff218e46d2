' Turns a loosely typed value into the typed value a JobRecord field expects, with one getter per
' field that returns a String, Boolean?, Long? or Integer?. Each getter first tries a plain VB
' CType conversion and returns the result at once when it succeeds and, in most getters, the
' argument is not Nothing; exceptions from that attempt are dropped silently. Otherwise a second
' block checks the exact runtime type, and there Nothing is replaced by the matching property of
' objJobDefaults, except in IsPartMultiplierEnabled_ and PartMultiplier_, which use fixed values.
' Exceptions in that block go to objExceptHandle, and the getter returns whatever its local held.
' The getters keep no state of their own between calls, so they need no call order.
Imports rcGlobalExceptionHandler
Imports System.Reflection

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Returns label text 13 from the supplied value. Any value VB can convert to String returns
    ''' from the first block: strings as they are, Booleans as "True" or "False", and numbers
    ''' formatted with the current culture. The second block runs for Nothing or when that conversion
    ''' throws.
    ''' </summary>
    Public Function LabelInfo13_(Optional ByVal objSourceData As Object = Nothing) As String
        ' A value VB cannot convert to String, such as an Integer array, returns this empty
        ' string. It fails the first conversion and then matches none of the typed branches below.
        Dim strTestString As String = ""

        Try
            ' Nothing converts to Nothing here without an exception, and a call with no argument
            ' goes on to the default below.
            strTestString = CType(objSourceData, String)
            ' The test is on the argument, not on the converted text. So a passed empty string
            ' returns at once as an empty string, and only a real Nothing reaches the LabelInfo13
            ' default.
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        ' This block runs only for Nothing or for a value whose first conversion threw. Its
        ' exceptions are the only ones reported; the block above drops its own.
        Try
            If objSourceData Is Nothing Then
                ' If reading objJobDefaults throws, the catch below reports it. strTestString
                ' still holds the Nothing assigned by the first conversion, so the caller gets
                ' Nothing rather than an empty string.
                strTestString = objJobDefaults.LabelInfo13
            Else
                ' Each check compares the exact runtime type. A Byte, Single, Double or Date
                ' therefore matches none of them and leaves strTestString as it is.
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Reflection supplies the declaring type's full name and the running method's name.
            ' The same line can then appear in every getter and still identify which one raised
            ' the error.
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_LabelInfo13(

    ''' <summary>
    ''' Follows the same conversion rules as LabelInfo13_, but reads objJobDefaults.LabelInfo14 when
    ''' no value is passed. A passed empty string is returned as it is and does not fall back to the
    ''' default.
    ''' </summary>
    Public Function LabelInfo14_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            ' Nothing converts to Nothing here without an exception, and a call with no argument
            ' goes on to the default below.
            strTestString = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' A throw while reading this default is reported below, and the caller then gets
                ' the Nothing left by the first conversion.
                strTestString = objJobDefaults.LabelInfo14
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_LabelInfo14(

    ''' <summary>
    ''' Follows the same conversion rules as LabelInfo13_, with objJobDefaults.LabelInfo15 as the
    ''' value used for Nothing.
    ''' </summary>
    Public Function LabelInfo15_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            ' A Decimal such as 1.5D comes back as current-culture text. Under a culture that
            ' writes a comma for decimals the result is "1,5", so a caller that parses it back
            ' must use the same culture.
            strTestString = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.LabelInfo15
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_LabelInfo15(

    ''' <summary>
    ''' Follows the same conversion rules as LabelInfo13_, with objJobDefaults.LabelInfo16 as the
    ''' value used for Nothing.
    ''' </summary>
    Public Function LabelInfo16_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            strTestString = CType(objSourceData, String)
            ' An Integer such as 42 returns here as "42", and True returns as "True". No check is
            ' made that the text suits a label.
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.LabelInfo16
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_LabelInfo16(

    ''' <summary>
    ''' Converts to Boolean by VB rules. True and False pass through, and "True" or "false" parse
    ''' regardless of case. Numbers and numeric strings give False for zero and True otherwise.
    ''' Nothing reads objJobDefaults.AssemblyUseMasterSettings. A string such as "yes" fails the
    ''' conversion, matches no assigning branch below and returns False.
    ''' </summary>
    Public Function AssemblyUseMasterSettings_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' This starts as False, and False is the result whenever neither block assigns a value.
        Dim bolTestBoolean As Boolean


        Try
            ' Nothing converts to False here without an exception, and a call with no argument
            ' goes on to the default below.
            bolTestBoolean = CType(objSourceData, Boolean)
            ' Here 0 and "0" return False and 2 returns True, so only Nothing and unconvertible
            ' values go on to the second block.
            If objSourceData IsNot Nothing Then Return bolTestBoolean
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' If this read throws, the catch below reports it and False comes back, the value
                ' CType produced for Nothing above.
                bolTestBoolean = objJobDefaults.AssemblyUseMasterSettings
            Else
                ' Only a Boolean assigns in this block. A String that arrives here has already
                ' failed to parse and keeps False.
                If objSourceData.GetType Is GetType(Boolean) Then
                    bolTestBoolean = CType(objSourceData, Boolean)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return bolTestBoolean
    End Function '_AssemblyUseMasterSettings(


    ''' <summary>
    ''' Returns the NestHorzSpacing value as text with no numeric check, so "abc" and "-5" both pass
    ''' through unchanged. Nothing reads objJobDefaults.NestHorzSpacing.
    ''' </summary>
    Public Function NestHorzSpacing_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            ' Nothing converts to Nothing here without an exception, and a call with no argument
            ' goes on to the default below.
            strTestString = CType(objSourceData, String)
            ' A number such as 2.5 returns as text formatted by the current culture. Whatever
            ' parses this value later sees that culture's decimal separator.
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' If reading this default throws, the error is reported and Nothing is returned,
                ' not the empty string set at the top.
                strTestString = objJobDefaults.NestHorzSpacing
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_NestHorzSpacing(

    ''' <summary>
    ''' Follows the same text rules as NestHorzSpacing_, reading objJobDefaults.NestVertSpacing for
    ''' Nothing.
    ''' </summary>
    Public Function NestVertSpacing_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            ' Any String, Boolean or number passed here returns at once. The type checks below see
            ' only Nothing or values this conversion rejected.
            strTestString = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.NestVertSpacing
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_NestVertSpacing(

    ''' <summary>
    ''' Makes no numeric check: 3 returns "3" and "three" returns "three" unchanged. Nothing reads
    ''' objJobDefaults.NestLayoutsPerRow.
    ''' </summary>
    Public Function NestLayoutsPerRow_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            strTestString = CType(objSourceData, String)
            ' An empty string returns here as an empty string; it does not take the default.
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.NestLayoutsPerRow
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_NestLayoutsPerRow

    ''' <summary>
    ''' Follows the same text rules as the other string getters, with
    ''' objJobDefaults.NestSummaryLocation as the value used for Nothing.
    ''' </summary>
    Public Function NestSummaryLocation_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            strTestString = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' A failure while reading this default is reported by the catch below, and the
                ' Nothing from the first conversion is returned.
                strTestString = objJobDefaults.NestSummaryLocation
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_NestSummaryLocation(

    ''' <summary>
    ''' Follows the same text rules as the other string getters, with
    ''' objJobDefaults.NestSummaryLength as the value used for Nothing. A number such as 40 comes
    ''' back as "40".
    ''' </summary>
    Public Function NestSummaryLength_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            strTestString = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.NestSummaryLength
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_NestSummaryLength(

    ''' <summary>
    ''' Here every numeric branch converts, so 7S, 7, 7L and 7D all give "7", whether from the first
    ''' block or the second. Nothing reads objJobDefaults.OpenCartControlCBOKey.
    ''' </summary>
    Public Function OpenCartControlCBOKey_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTestString As String = ""

        Try
            ' Nothing converts to Nothing here without an exception, and a call with no argument
            ' goes on to the default below.
            strTestString = CType(objSourceData, String)
            ' A passed empty key stays empty here rather than taking the default, because only
            ' Nothing goes on.
            If objSourceData IsNot Nothing Then Return strTestString
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                strTestString = objJobDefaults.OpenCartControlCBOKey
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                Else
                    If objSourceData.GetType Is GetType(String) Then

                        strTestString = CType(objSourceData, String)
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                            strTestString = CType(objSourceData, String)
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then

                                strTestString = CType(objSourceData, String)
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                    strTestString = CType(objSourceData, String)
                                Else
                                    If objSourceData.GetType Is GetType(Decimal) Then
                                        strTestString = CType(objSourceData, String)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTestString
    End Function '_OpenCartControlCBOKey(

    ''' <summary>
    ''' Same Boolean rules as AssemblyUseMasterSettings_. Nothing takes the job default, zero gives
    ''' False, nonzero numbers give True, and the result always has a value.
    ''' </summary>
    Public Function BacksideNesting_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' This starts as False, which is what a value such as "maybe" returns after it fails both
        ' the conversion and every assigning branch.
        Dim bolTestBoolean As Boolean


        Try
            bolTestBoolean = CType(objSourceData, Boolean)
            ' Only Nothing goes on from here. 0 returns False, -1 returns True, and "False"
            ' returns False.
            If objSourceData IsNot Nothing Then Return bolTestBoolean
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' If this read throws, the error is reported and False is returned, since CType
                ' gave False for Nothing.
                bolTestBoolean = objJobDefaults.BacksideNesting
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    bolTestBoolean = CType(objSourceData, Boolean)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return bolTestBoolean
    End Function '_BacksideNesting(

    ''' <summary>
    ''' Converts to Long. Worked values: "12" gives 12, 12.5D rounds to even and gives 12, 13.5
    ''' gives 14, True gives -1, and Nothing takes the job default. The result always has a value.
    ''' </summary>
    Public Function AssemblyLabelsInheritSetting_(Optional ByVal objSourceData As Object = Nothing) As Long?
        ' This stays 0 when the first conversion throws. A value that overflows Long, such as the
        ' Double 1E+30, matches no branch below and returns 0 without any report.
        Dim lngTestLong As Long = 0


        Try
            ' Hex text also converts here, so "&H10" gives 16 and returns at once.
            lngTestLong = CType(objSourceData, Long)
            If objSourceData IsNot Nothing Then Return lngTestLong
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' This reads the default's Value. If that read throws, the catch reports it and 0
                ' is returned, the value Nothing converted to above.
                lngTestLong = objJobDefaults.AssemblyLabelsInheritSetting.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    lngTestLong = CType(objSourceData, Long)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        ' A non-numeric string such as "abc" fails the first conversion and ends
                        ' here as 0. A numeric string that overflows, such as "1E30", passes
                        ' IsNumeric, throws again on the next line, is reported, and also returns
                        ' 0.
                        If (IsNumeric(objSourceData)) Then
                            lngTestLong = CType(objSourceData, Long)
                        Else
                            lngTestLong = 0
                        End If
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                            lngTestLong = CType(objSourceData, Long)
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                                lngTestLong = CType(objSourceData, Long)
                            Else
                                If objSourceData.GetType Is GetType(Long) Then
                                    lngTestLong = CType(objSourceData, Long)
                                Else
                                    If objSourceData.GetType Is GetType(Long) Then
                                        lngTestLong = CType(objSourceData, Long)
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try
        Return lngTestLong
    End Function '_AssemblyLabelsInheritSetting(

    ''' <summary>
    ''' Unlike the other Boolean getters, this one reads no job default. Nothing converts to False
    ''' and returns at once, as do 0 and "False"; nonzero numbers and "True" give True.
    ''' </summary>
    Public Function IsPartMultiplierEnabled_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

        Dim bolTestBoolean As Boolean

        Try
            bolTestBoolean = CType(objSourceData, Boolean)
            ' This return does not depend on the argument, so every value CType accepts ends here.
            ' Only values it rejects, such as "yes", reach the block below, and they give False.
            Return bolTestBoolean
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                bolTestBoolean = False

            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    bolTestBoolean = CType(objSourceData, Boolean)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                            Else
                                If objSourceData.GetType Is GetType(Long) Then

                                Else
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try


        Return bolTestBoolean
    End Function

    ''' <summary>
    ''' Converts to Integer, and the first block never returns 0: Nothing, 0, "0" and 0.4 all become
    ''' 1, while negatives such as -3 are kept. True converts to -1 and is returned as -1.
    ''' </summary>
    Public Function PartMultiplier_(Optional ByVal objSourceData As Object = Nothing) As Integer?

        Dim intTestInteger As Integer = 0

        Try
            ' Fractions use VB rounding to even. 2.5 gives 2, 3.5 gives 4, and 0.5 gives 0, which
            ' the next line then raises to 1.
            intTestInteger = CType(objSourceData, Integer)

            If intTestInteger = 0 Then intTestInteger = 1 '20131011 v2693 previously display point=0 was one hundred X - now 100 X was 1
            Return intTestInteger
        Catch ex As Exception
        End Try

        Try
            ' This block is reached only after the first conversion threw. A non-numeric string
            ' such as "x" ends below with 1.
            If objSourceData Is Nothing Then
                intTestInteger = 1

            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    intTestInteger = CType(objSourceData, Integer)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        If (IsNumeric(objSourceData)) Then
                            ' A numeric string that overflows Integer, such as "3000000000",
                            ' throws again here. The catch reports it and 0 is returned, because
                            ' the 0-to-1 step runs only in the first block.
                            intTestInteger = CType(objSourceData, Integer)
                        Else
                            intTestInteger = 1
                        End If
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                            intTestInteger = CType(objSourceData, Integer)
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                                intTestInteger = CType(objSourceData, Integer)
                            Else
                                If objSourceData.GetType Is GetType(Long) Then
                                    ' A Long outside Integer range, such as 3000000000L, likewise
                                    ' throws here, is reported, and returns 0.
                                    intTestInteger = CType(objSourceData, Integer)
                                Else
                                    If objSourceData.GetType Is GetType(Integer) Then
                                        intTestInteger = CType(objSourceData, Integer)
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try

        ' A 0 here means the first conversion threw and no branch assigned another value. That
        ' covers an overflowing Long or numeric string, which is reported, and an overflowing
        ' Double or an unconvertible object, which returns 0 silently.
        Return intTestInteger
    End Function

    ''' <summary>
    ''' Converts to Integer. Nothing takes the job default, and unlike PartMultiplier_,
    ''' a 0 is kept. Fractions round to even, so 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Function DisplayPoint_(Optional ByVal objSourceData As Object = Nothing) As Integer?

        'set up error handlers and initial values

        Dim intTestInteger As Integer = 0


        Try
            intTestInteger = CType(objSourceData, Integer)
            ' Only Nothing goes on to the default. An empty string fails this conversion and ends
            ' below as 0.
            If objSourceData IsNot Nothing Then Return intTestInteger
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' This reads the default's Value. If that read throws, the catch reports it and 0
                ' comes back, the value CType gave for Nothing.
                intTestInteger = objJobDefaults.DisplayPoint.Value

            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    intTestInteger = CType(objSourceData, Integer)
                Else
                    If objSourceData.GetType Is GetType(String) Then
                        If (IsNumeric(objSourceData)) Then
                            ' A numeric string beyond Integer range, such as "3000000000", passes
                            ' IsNumeric but throws here. It is reported and returns 0.
                            intTestInteger = CType(objSourceData, Integer)
                        Else
                            intTestInteger = 0
                        End If
                    Else
                        If objSourceData.GetType Is GetType(Short) Then
                            intTestInteger = CType(objSourceData, Integer)
                        Else
                            If objSourceData.GetType Is GetType(Integer) Then
                                intTestInteger = CType(objSourceData, Integer)
                            Else
                                If objSourceData.GetType Is GetType(Long) Then
                                    ' A Long outside Integer range throws here as well, so it is
                                    ' reported and the method returns 0.
                                    intTestInteger = CType(objSourceData, Integer)
                                Else
                                    If objSourceData.GetType Is GetType(Integer) Then
                                        intTestInteger = CType(objSourceData, Integer)
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod().Name))
        End Try

        ' An overflowing Double or Decimal matches none of the type checks above, so it returns 0
        ' without any report.
        Return intTestInteger
    End Function

End Class
