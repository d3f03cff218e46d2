' Converts loosely typed input values into typed job settings, with one method per setting. Each
' method makes two passes. The first tries a direct VB conversion and returns at once if it works.
' Only for a Nothing input or after that conversion throws does the method fall back, either to
' the matching field of the shared objJobDefaults or to a check on the input's runtime type.
' Errors in the second pass go to objExceptHandle, tagged with the class and method names found by
' reflection, and the method still returns a value.
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Class JobRecord
    Inherits clsReturnValueBase

#Region "Trimoutput Properties"

    ''' <summary>
    ''' Returns the setting as a Long. The result is CLng of the input when CLng accepts it, the
    ''' objJobDefaults value when the input is Nothing, and otherwise whatever the type checks below
    ''' produce, which is 0 for most inputs CLng rejects.
    ''' </summary>
    Public Function SPCNCNameSpace5_(Optional ByVal objSourceData As Object = Nothing) As Long?
        ' Starting at 0 means that any path which assigns nothing, and any failure before an
        ' assignment, still returns 0. The declared Long? result therefore always carries a value.
        Dim lData As Long = 0
        Try
            ' A missing value skips this conversion and takes the default below. The later steps
            ' also run when this conversion throws, e.g. for DBNull, a Date or text such as "abc".
            ' CLng rounds halves to even: 2.5 gives 2 and 3.5 gives 4. True gives -1.
            If objSourceData IsNot Nothing Then
                lData = CLng(objSourceData)
                Return lData
            End If
        Catch ex As Exception

        End Try
        ' Reached for a missing value or after the first conversion threw. That first failure is
        ' swallowed and never reported.
        Try
            ' Only Nothing selects the default. A DBNull input is an object, so it takes the Else
            ' path, matches no branch and ends as 0, not as the default.
            If objSourceData Is Nothing Then
                ' If objJobDefaults is Nothing, this read throws. The catch below reports the
                ' error and the method returns 0.
                lData = objJobDefaults.SPCNCNameSpace5
            Else
                ' Every type named in this chain already converts in the first step, so any input
                ' reaching it is one CLng rejected. Example: a Double of 1E20 overflows CLng,
                ' matches no branch here, and the method returns 0.
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    ' Text that IsNumeric accepts but a Long cannot hold, such as "1E30", makes
                    ' CLng throw again here. The catch reports it and lData stays 0.
                    If IsNumeric(objSourceData) Then
                        lData = CLng(objSourceData)
                    Else
                        ' Non-numeric text such as "abc" ends here as 0, with no report.
                        lData = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    lData = CLng(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            ' Passes the exception to objExceptHandle along with the declaring type's full name
            ' and this method's name, both read through reflection. Nothing is rethrown, so the
            ' caller still gets the current lData.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return lData
    End Function

    ''' <summary>
    ''' Returns the setting as a Boolean. The result is CBool of the input, the objJobDefaults value
    ''' for a Nothing input, or False when CBool rejects the input.
    ''' </summary>
    Public Function UsePrimaryKnowDrawing_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' Left uninitialised, so it holds False until assigned. That False is what each fallback
        ' path that assigns nothing returns.
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default, and any nonzero number is
            ' True. Otherwise only inputs CBool rejects, such as DBNull or text like "yes", get
            ' past this step.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        ' This second pass runs for a Nothing input or after CBool threw, and it is the only part
        ' of the method whose errors are reported.
        Try
            If objSourceData Is Nothing Then
                ' If objJobDefaults is Nothing, this read throws. The catch reports it and the
                ' method returns False.
                bData = objJobDefaults.UsePrimaryKnowDrawing
            Else
                ' Input reaching this chain is one CBool rejected, so it is never a Boolean or an
                ' integer. A rejected String such as "yes", or a DBNull, matches no assigning
                ' branch and comes back False.
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            ' Reports the failure and then returns the current bData rather than rethrowing.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Converts the input to a Boolean in the same two passes: CBool first, then either the
    ''' objJobDefaults.UsePrimaryPost value or the type checks.
    ''' </summary>
    Public Function UsePrimaryPost_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' Same rules as UsePrimaryKnowDrawing_: a missing value takes the default, and
            ' otherwise only inputs CBool rejects reach the checks below, and they come back False.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Example: Nothing gives objJobDefaults.UsePrimaryPost. "1" gives True through
                ' CBool in the first step. "on" gives False, because CBool throws and no branch
                ' below assigns a value.
                bData = objJobDefaults.UsePrimaryPost
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Example: a Decimal 0.0 and the text "False" both return False from the first step. The text
    ''' "no" throws there and also ends as False, but only by way of the fallback.
    ''' </summary>
    Public Function Template_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' For a Nothing input the defaults value is returned as read. Every other input is
                ' decided by the first step or left False.
                bData = objJobDefaults.Template
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' A caller cannot tell a False that came from the input apart from a False left by a rejected
    ''' conversion, because both return the same value.
    ''' </summary>
    Public Function SaveGeometry_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Reads objJobDefaults.SaveGeometry only when the input is Nothing. If
                ' objJobDefaults itself is Nothing, the read throws, is reported, and False is
                ' returned.
                bData = objJobDefaults.SaveGeometry
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Example: an Int64 of 2 and the String "2" both give True from the first step, because CBool
    ''' reads numeric text as a number and treats any nonzero value as True.
    ''' </summary>
    Public Function RepeatedLayout_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' A DBNull input never reaches this default, since it is not Nothing. It goes
                ' through the type checks and comes back False.
                bData = objJobDefaults.RepeatedLayout
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' A numeric input such as 3 becomes True in the first step. The number itself is not kept, and
    ''' only zero gives False.
    ''' </summary>
    Public Function QtyPrintLabel_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only a Nothing input reaches this default. Any other input has already returned
                ' or falls to the checks below.
                bData = objJobDefaults.QtyPrintLabel
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' A Double such as 0.4 converts to True in the first step, because CBool gives False only for
    ''' exact zero.
    ''' </summary>
    Public Function PrintSingleBarCode_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                bData = objJobDefaults.PrintSingleBarCode
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' A Date input makes CBool throw, matches no branch below, and so returns False.
    ''' </summary>
    Public Function UseAnestDefaults_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' As in the other Boolean methods, a Nothing input copies the objJobDefaults
                ' field. A failure while reading it is reported and returns False.
                bData = objJobDefaults.UseAnestDefaults
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Returns the setting as text. The result is CStr of the input, the objJobDefaults value for a
    ''' Nothing input, or "" when CStr rejects the input. Example: 12 becomes "12" and True becomes
    ''' "True".
    ''' </summary>
    Public Function SecondShiftName_(Optional ByVal objSourceData As Object = Nothing) As String
        ' This empty start value is what DBNull and other rejected inputs return, since no branch
        ' below assigns anything for them.
        Dim sData As String = ""
        Try
            ' A missing value skips this step and takes the default below. DBNull makes CStr
            ' throw and falls through to the checks below.
            If objSourceData IsNot Nothing Then
                sData = CStr(objSourceData)
                Return sData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is returned exactly as read, so if that value is Nothing the caller
                ' gets Nothing, not "".
                sData = objJobDefaults.SecondShiftName
            Else
                ' Input reaching this chain is one CStr rejected, so it is neither a String nor a
                ' Decimal. It matches no assigning branch and the method returns "".
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Decimal) Then
                    sData = CStr(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            ' Reached only if the second pass throws, for example when objJobDefaults is Nothing
            ' for a Nothing input. The method still returns sData.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return sData
    End Function

    ''' <summary>
    ''' Returns the setting as a Long in the same two passes as SPCNCNameSpace5_. Example: "7" and
    ''' 7.0 both give 7 in the first step, while "left" gives 0 through the non-numeric text branch.
    ''' </summary>
    Public Function PackingDirection_(Optional ByVal objSourceData As Object = Nothing) As Long?
        Dim lData As Long = 0
        Try
            ' Same rules as SPCNCNameSpace5_: Nothing takes the default, and halves round to even,
            ' so 2.5 becomes 2.
            If objSourceData IsNot Nothing Then
                lData = CLng(objSourceData)
                Return lData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only Nothing reaches this default. If objJobDefaults is Nothing, the read
                ' throws, is reported, and the method returns 0.
                lData = objJobDefaults.PackingDirection
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    ' A string can reach this check only after CLng already rejected it once, so
                    ' the result here is either 0 or a second failure that the catch below
                    ' reports.
                    If IsNumeric(objSourceData) Then
                        lData = CLng(objSourceData)
                    Else
                        lData = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    lData = CLng(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    lData = CLng(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            ' A report here does not end the method early: lData, still 0 or the last value
            ' assigned, is returned to the caller.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return lData
    End Function

    ''' <summary>
    ''' Returns the setting as text. Unlike the other text methods, its fallback value is "1", so a
    ''' DBNull input returns "1" rather than "".
    ''' </summary>
    Public Function NestingStart_(Optional ByVal objSourceData As Object = Nothing) As String
        ' This "1" is returned for every input CStr rejects, and also when reading
        ' objJobDefaults.NestingStart throws.
        Dim sData As String = "1"
        Try
            ' A Nothing input skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                sData = CStr(objSourceData)
                Return sData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' A Nothing input gets the defaults value, which need not match the "1" start
                ' value used on the fallback paths.
                sData = objJobDefaults.NestingStart
            Else
                ' Input that reaches this chain failed CStr, so neither the String nor the Decimal
                ' branch applies and sData keeps "1".
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Decimal) Then
                    sData = CStr(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return sData
    End Function

    ''' <summary>
    ''' Converts the input to a Boolean. As in the other Boolean methods, a string such as "abc" or
    ''' a DBNull returns False, with no report.
    ''' </summary>
    Public Function LabelParts_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Consulted only when the input is Nothing. DBNull and rejected text do not fall
                ' back to it.
                bData = objJobDefaults.LabelParts
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' The report path runs only when the second pass itself throws, such as when objJobDefaults is
    ''' Nothing for a Nothing input. Conversion failures in the first pass are never reported.
    ''' </summary>
    Public Function LabelRepParts_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Each Boolean method reads its own field of objJobDefaults, so LabelParts_ and
                ' this method can return different defaults for the same Nothing input.
                bData = objJobDefaults.LabelRepParts
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Returns the setting as text, not as a number, and no check is made that it is numeric. A
    ''' value such as "large" comes back unchanged, and 10 becomes "10".
    ''' </summary>
    Public Function LabelTextSize_(Optional ByVal objSourceData As Object = Nothing) As String
        ' The "" start value is the result for DBNull and for any failure while reading the
        ' default.
        Dim sData As String = ""
        Try
            ' A Nothing input takes the default below. Otherwise only inputs CStr rejects, such as
            ' DBNull, reach the type checks.
            If objSourceData IsNot Nothing Then
                sData = CStr(objSourceData)
                Return sData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' If the defaults value is Nothing, the caller receives Nothing rather than "".
                sData = objJobDefaults.LabelTextSize
            Else
                ' Each branch below handles a type that CStr already accepts in the first step.
                ' Input that gets here matches none of them and returns "".
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Decimal) Then
                    sData = CStr(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            ' Reports the error and returns sData, which is "" unless the default was assigned
            ' before the failure.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return sData
    End Function

    ''' <summary>
    ''' Returns a Boolean from CBool or from the SummaryReport default. The text "0" converts to
    ''' False and "-1" to True in the first step.
    ''' </summary>
    Public Function SummaryReport_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim bData As Boolean
        Try
            ' A missing value skips this step and takes the default below.
            If objSourceData IsNot Nothing Then
                bData = CBool(objSourceData)
                Return bData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Read only for a Nothing input. A failure here is reported and the method returns
                ' False.
                bData = objJobDefaults.SummaryReport
            Else
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                    bData = objSourceData
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bData
    End Function

    ''' <summary>
    ''' Uses the same conversion as LabelTextSize_, but reads objJobDefaults.SummaryTextSize for a
    ''' Nothing input. Text such as "12pt" is kept unchanged, because CStr of a String never fails.
    ''' </summary>
    Public Function SummaryTextSize_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sData As String = ""
        Try
            ' A Nothing input takes the default below. Otherwise only inputs CStr rejects, such as
            ' DBNull, reach the type checks.
            If objSourceData IsNot Nothing Then
                sData = CStr(objSourceData)
                Return sData
            End If
        Catch ex As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' A Nothing defaults value passes straight through, so this method can return
                ' Nothing as well as "".
                sData = objJobDefaults.SummaryTextSize
            Else
                ' Only input that CStr rejected, such as DBNull, reaches this chain. It fits none
                ' of the listed types and the method returns "".
                If objSourceData.GetType() Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType() Is GetType(System.String) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int16) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int32) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Int64) Then
                    sData = CStr(objSourceData)
                ElseIf objSourceData.GetType() Is GetType(System.Decimal) Then
                    sData = CStr(objSourceData)
                Else
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return sData
    End Function

#End Region

End Class
