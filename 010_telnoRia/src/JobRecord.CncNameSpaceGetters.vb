Imports System.ComponentModel
Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged
#Region "Class Level Properties"
#End Region

#Region "Use Internal Defaults Properties"
    ''' <summary>
    ''' Turns loosely typed input into text for LabelInfo1. If input reaches the checks below and
    ''' its type is not listed, such as a custom object, the result stays the empty string.
    ''' </summary>
    Public Function LabelInfo1_(Optional ByVal objSourceData As Object = Nothing) As String

        ' Starts empty, so input that matches no branch below returns the empty string.
        Dim strReturnValue As String = ""

        Try
            ' Conversion to String succeeds for primitive values, and they are returned here. An
            ' object with no string conversion throws InvalidCastException, which is ignored here,
            ' and falls through to the checks below, as does Nothing.
            strReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                strReturnValue = objJobDefaults.LabelInfo1

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                strReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then
            ElseIf objSourceData.GetType() Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception

            ' Failures here are logged through the shared handler rather than rethrown. The method
            ' and class names come from reflection, so this line reads the same in every helper.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' Callers get either the converted text or the empty string. Errors never reach them as
        ' exceptions from this block.
        Return strReturnValue

    End Function
    ''' <summary>
    ''' Same conversion rules as LabelInfo1_. Its Nothing branch reads LabelInfo2 from
    ''' objJobDefaults.
    ''' </summary>
    Public Function LabelInfo2_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim strReturnValue As String = ""

        Try
            ' Same early return as LabelInfo1_. Only Nothing or input that cannot become a String
            ' continues.
            strReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                strReturnValue = objJobDefaults.LabelInfo2

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                strReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then
            ElseIf objSourceData.GetType() Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue

    End Function
    ''' <summary>
    ''' Same conversion rules as LabelInfo1_. Its Nothing branch reads LabelInfo3 from
    ''' objJobDefaults.
    ''' </summary>
    Public Function LabelInfo3_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim strReturnValue As String = ""

        Try
            strReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                strReturnValue = objJobDefaults.LabelInfo3

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                strReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then
            ElseIf objSourceData.GetType() Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue

    End Function
    ''' <summary>
    ''' Same conversion rules as LabelInfo1_. Its Nothing branch reads LabelInfo4 from
    ''' objJobDefaults.
    ''' </summary>
    Public Function LabelInfo4_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim strReturnValue As String = ""

        Try
            strReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                strReturnValue = objJobDefaults.LabelInfo4

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                strReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then
            ElseIf objSourceData.GetType() Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue

    End Function
    ''' <summary>
    ''' Turns loosely typed input into a whole number for CNCNameSpace1. A Double or Single matches
    ''' none of the type checks below. One outside the Long range, such as 1E20, therefore ends as 0
    ''' with no report.
    ''' </summary>
    Public Function CNCNameSpace1_(Optional ByVal objSourceData As Object = Nothing) As Long?

        ' Starts at 0, so a conversion that fails in either block leaves 0 as the result.
        Dim lngReturnValue As Long = 0

        Try
            ' This late-bound conversion settles the result for most input. True becomes -1, and a
            ' numeric string or Decimal is rounded half to even, so "2.5" gives 2 and "3.5" gives
            ' 4. Any value other than Nothing that converts is returned at once. Only Nothing or a
            ' conversion that throws reaches the type checks below, and that exception is not reported.
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        ' Second pass over Nothing (the job default) and over input whose direct conversion threw.
        ' Only the listed types are handled, and each assignment uses the same late-bound conversion
        ' as above.
        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.CNCNameSpace1

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    ' A string such as "1E20" passes IsNumeric but does not fit in a Long, so this
                    ' conversion throws again. The catch below reports it, and 0 is returned.
                    lngReturnValue = objSourceData
                Else
                    ' Text that is not numeric, such as "abc", gives 0 and nothing is reported.
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            ' Only failures in this second block are reported. The reflection arguments put this
            ' class's full name and the current method name into the log. After a report, the
            ' function returns whatever was assigned before the throw.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' The local is a plain Long, so the Long? result is never Nothing.
        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_, including rounding, the IsNumeric overflow report and
    ''' 0 for non-numeric text. Its Nothing branch reads CNCNameSpace2.
    ''' </summary>
    Public Function CNCNameSpace2_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            ' Same early return as CNCNameSpace1_. Nothing, non-numeric or overflowing input
            ' continues to the checks below.
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.CNCNameSpace2

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            ' Reports only second-block failures, such as an IsNumeric string that overflows Long.
            ' The result stays 0.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' The Long local means this Long? result is never Nothing.
        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_. Its Nothing branch reads CNCNameSpace3.
    ''' </summary>
    Public Function CNCNameSpace3_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.CNCNameSpace3

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_. Its Nothing branch reads CNCNameSpace4.
    ''' </summary>
    Public Function CNCNameSpace4_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.CNCNameSpace4

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_. Its Nothing branch reads CNCNameSpace5.
    ''' </summary>
    Public Function CNCNameSpace5_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.CNCNameSpace5

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same text conversion rules as LabelInfo1_. Its Nothing branch reads JobDescription from
    ''' objJobDefaults.
    ''' </summary>
    Public Function JobDescription_(Optional ByVal objSourceData As Object = Nothing) As String

        Dim strReturnValue As String = ""

        Try
            strReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                strReturnValue = objJobDefaults.JobDescription

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                strReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then
            ElseIf objSourceData.GetType() Is GetType(Decimal) Then
                strReturnValue = objSourceData
            End If

        Catch ex As Exception

            ' Logged through the shared handler. Callers receive the empty string or the text
            ' assigned before the failure.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return strReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_, applied to the SPCNCNameSpace1 field of
    ''' objJobDefaults.
    ''' </summary>
    Public Function SPCNCNameSpace1_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.SPCNCNameSpace1

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        ' The local is a plain Long, so callers of the SPCNCNameSpace helpers never see Nothing
        ' either.
        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_, applied to the SPCNCNameSpace2 field.
    ''' </summary>
    Public Function SPCNCNameSpace2_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.SPCNCNameSpace2

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_, applied to the SPCNCNameSpace3 field.
    ''' </summary>
    Public Function SPCNCNameSpace3_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.SPCNCNameSpace3

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
    ''' <summary>
    ''' Same numeric rules as CNCNameSpace1_, applied to the SPCNCNameSpace4 field.
    ''' </summary>
    Public Function SPCNCNameSpace4_(Optional ByVal objSourceData As Object = Nothing) As Long?

        Dim lngReturnValue As Long = 0

        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'do nothing, set to what it was passed in

        End Try

        Try

            If objSourceData Is Nothing Then
                'when null, return class's Value
                lngReturnValue = objJobDefaults.SPCNCNameSpace4

            ElseIf objSourceData.GetType() Is GetType(Boolean) Then
                'unusual, but possible
                lngReturnValue = objSourceData

            ElseIf objSourceData.GetType() Is GetType(String) Then
                'parameter contains a string
                If IsNumeric(objSourceData) Then
                    lngReturnValue = objSourceData
                Else
                    lngReturnValue = 0
                End If

            ElseIf objSourceData.GetType() Is GetType(Short) _
                OrElse objSourceData.GetType() Is GetType(Integer) _
                OrElse objSourceData.GetType() Is GetType(Long) Then

                lngReturnValue = objSourceData
            ElseIf objSourceData.GetType() Is GetType(Long) Then
                lngReturnValue = objSourceData
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try

        Return lngReturnValue

    End Function
#End Region

End Class
