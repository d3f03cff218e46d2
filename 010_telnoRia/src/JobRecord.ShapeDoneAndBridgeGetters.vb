Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Data.Entity
Imports rcGlobalExceptionHandler.clsExceptionHandler

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region "Declarations"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Converts a loosely typed value to the Long accuracy setting. The result always holds a value
    ''' and is never Nothing, so callers need no HasValue check.
    ''' </summary>
    Function Accuracy_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        ' Stays 0 when every later step fails, so unconverted input gives 0.
        Dim lngReturnValue As Long = 0
        Try
            ' Assigning an Object to a Long implicitly needs Option Strict Off and follows CLng
            ' rules. True gives -1, text "12" gives 12, and a Decimal 2.5 rounds to even, giving
            ' 2. Any success with a value returns at once.
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Runs when no value was passed or the assignment above threw. Throw examples are text such as "abc", text such as
        ' "1E30" that overflows a Long, or a Double beyond the Long range.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                lngReturnValue = objJobDefaults.Accuracy
            Else
                ' A type with no branch here, such as an out-of-range Double, leaves 0 and is not
                ' reported.
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    ' Non-numeric text becomes 0 with no error report. Numeric text that still
                    ' overflows throws on the next line and is reported below.
                    If IsNumeric(objSourceData) Then
                        lngReturnValue = CType(objSourceData, Long)
                    Else
                        lngReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Long) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                End If
            End If
        Catch ex As Exception
            ' Reports to the global handler instead of rethrowing. The caller gets the value set
            ' before the failure, which is 0 on these paths.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return lngReturnValue
    End Function

    ''' <summary>
    ''' Converts a value to the file format text. The cast below also accepts Booleans, integers and
    ''' Decimals, giving text such as "True" or "12".
    ''' </summary>
    Function FileFormat_(Optional objSourceData As Object = Nothing) As String
        Dim strReturnValue As String = ""
        Try
            ' Any IConvertible value converts here and returns at once.
            strReturnValue = CType(objSourceData, String)
            If objSourceData IsNot Nothing Then Return strReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached by Nothing, which takes the default, and by values the cast rejects, such as an object that is not IConvertible.
        ' Those match none of the listed types and leave an empty string.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                strReturnValue = objJobDefaults.FileFormat
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    strReturnValue = CType(objSourceData, String)
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                ElseIf objSourceData.GetType() Is GetType(Decimal) Then                        'Convert from Decimal data
                    strReturnValue = CType(objSourceData, String)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return strReturnValue
    End Function

    ''' <summary>
    ''' Converts a value to the ShapeDone flag. Nothing takes the job default; otherwise the result
    ''' is False unless a conversion succeeds, and it never holds Nothing.
    ''' </summary>
    Function ShapeDone_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        ' Starts False, which is the result for any input the direct cast rejects.
        Dim blnReturnValue As Boolean

        Try
            ' Follows CBool rules. Any nonzero number gives True and 0 gives False. Text is
            ' accepted only as "True", "False" or a number, so "1" gives True and "yes" throws.
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached mainly by text such as "yes". The String and integer branches assign nothing, so
        ' such input returns False with no error report.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.ShapeDone
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as Accuracy_ for the SheetOrgin value. True gives -1, a Decimal 3.5
    ''' rounds to 4, and non-numeric text gives 0 without a report.
    ''' </summary>
    Function SheetOrgin_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim lngReturnValue As Long = 0
        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Runs when no value was passed, or after the implicit assignment above threw, for example on
        ' non-numeric or overflowing text.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                lngReturnValue = objJobDefaults.SheetOrgin
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    If IsNumeric(objSourceData) Then
                        lngReturnValue = CType(objSourceData, Long)
                    Else
                        lngReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Long) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return lngReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_. Text other than "True", "False" or a number gives False
    ''' without a report.
    ''' </summary>
    Function PartShapeDone_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.PartShapeDone
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_. Nonzero numbers give True, and unparseable text gives
    ''' False silently.
    ''' </summary>
    Function SheetNumberPersist_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.SheetNumberPersist
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_. The result is False whenever the direct cast fails.
    ''' </summary>
    Function PrintJobReports_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.PrintJobReports
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_. Text such as "yes" returns False and raises no report.
    ''' </summary>
    Function StartPointLong_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.StartPointLong
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_ for the bridge flag. Any nonzero number turns bridging on.
    ''' </summary>
    Function Bridge_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.Bridge
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Converts a value to the Decimal bridge width. True gives -1 here as well, and text "2.5"
    ''' gives exactly 2.5.
    ''' </summary>
    Function BridgeWidth_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        ' Stays 0 when every later step fails.
        Dim decReturnValue As Decimal = 0.0
        Try
            decReturnValue = CType(objSourceData, Decimal)
            If objSourceData IsNot Nothing Then Return decReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached when no value was passed or the cast above threw. Non-numeric text gives 0 without a report. Text
        ' such as "1E30", which is beyond the Decimal range, passes IsNumeric, throws again and is
        ' reported. A Double beyond the range matches no branch and gives 0 silently.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                decReturnValue = objJobDefaults.BridgeWidth
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    ' IsNumeric keeps ordinary bad text out of the error report. Only overflowing
                    ' numeric text reaches the handler.
                    If IsNumeric(objSourceData) Then
                        decReturnValue = CType(objSourceData, Decimal)
                    Else
                        decReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Decimal) Then                        'Convert from Decimal data
                    decReturnValue = CType(objSourceData, Decimal)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return decReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as BridgeWidth_ for the minimum corner offset. Negative input such as
    ''' "-0.5" passes through unchanged, since no range is checked.
    ''' </summary>
    Function MinCornerOffset_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        Dim decReturnValue As Decimal = 0.0
        Try
            decReturnValue = CType(objSourceData, Decimal)
            If objSourceData IsNot Nothing Then Return decReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached when no value was passed, which takes the default, or when the direct cast threw.
        ' For a throw the outcomes are 0 silently, or 0 with a report for overflowing numeric text.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                decReturnValue = objJobDefaults.MinCornerOffset
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    If IsNumeric(objSourceData) Then
                        decReturnValue = CType(objSourceData, Decimal)
                    Else
                        decReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Decimal) Then                        'Convert from Decimal data
                    decReturnValue = CType(objSourceData, Decimal)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return decReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as BridgeWidth_ for the minimum angle. The value is not limited to any
    ''' range, so "720" gives 720.
    ''' </summary>
    Function MinAngle_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        Dim decReturnValue As Decimal = 0.0
        Try
            decReturnValue = CType(objSourceData, Decimal)
            If objSourceData IsNot Nothing Then Return decReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached when no value was passed or the direct cast threw, with the same outcomes as in BridgeWidth_.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                decReturnValue = objJobDefaults.MinAngle
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    If IsNumeric(objSourceData) Then
                        decReturnValue = CType(objSourceData, Decimal)
                    Else
                        decReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    decReturnValue = CType(objSourceData, Decimal)
                ElseIf objSourceData.GetType() Is GetType(Decimal) Then                        'Convert from Decimal data
                    decReturnValue = CType(objSourceData, Decimal)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return decReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as Accuracy_ for the minimum bridge count. A Decimal 2.5 rounds to 2 and
    ''' True gives -1, and no range is checked.
    ''' </summary>
    Function MinBridgePerPart_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim lngReturnValue As Long = 0
        Try
            lngReturnValue = objSourceData
            If objSourceData IsNot Nothing Then Return lngReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Runs when no value was passed, or after the implicit assignment above threw, for example on
        ' non-numeric or overflowing text.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                lngReturnValue = objJobDefaults.MinBridgePerPart
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    If IsNumeric(objSourceData) Then
                        lngReturnValue = CType(objSourceData, Long)
                    Else
                        lngReturnValue = 0
                    End If
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                ElseIf objSourceData.GetType() Is GetType(Long) Then                        'Convert from Int64 data
                    lngReturnValue = CType(objSourceData, Long)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return lngReturnValue
    End Function

    ''' <summary>
    ''' Converts a value to the CodeAsSinglePart flag. The direct cast follows CBool rules: nonzero
    ''' gives True and "1" gives True.
    ''' </summary>
    Function CodeAsSinglePart_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Unlike the other flag converters, the String branch here repeats the cast. So text such
        ' as "yes", which failed above, fails again, is reported, and returns False.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.CodeAsSinglePart
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                    ' This cast throws for any text that already failed the first attempt, so
                    ' control passes to the handler below.
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                    blnReturnValue = CType(objSourceData, Boolean)
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as ShapeDone_ for the NestPart flag. Unparseable text returns False with
    ''' no report.
    ''' </summary>
    Function NestPart_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim blnReturnValue As Boolean

        Try
            blnReturnValue = CType(objSourceData, Boolean)
            If objSourceData IsNot Nothing Then Return blnReturnValue
        Catch ex As Exception
            'Do nothing
        End Try

        ' Reached when no value was passed or the direct cast threw. The String and integer branches leave False in
        ' place.
        Try
            If objSourceData Is Nothing Then                                            'Set to default value.
                blnReturnValue = objJobDefaults.NestPart
            Else
                If objSourceData.GetType() Is GetType(Boolean) Then                     'Convert from Boolean data
                    blnReturnValue = CType(objSourceData, Boolean)
                ElseIf objSourceData.GetType() Is GetType(String) Then              'Convert from String data
                ElseIf objSourceData.GetType() Is GetType(Int16) Then                        'Convert from Int16 data
                ElseIf objSourceData.GetType() Is GetType(Int32) Then                        'Convert from Int32 data
                ElseIf objSourceData.GetType() Is GetType(Int64) Then                        'Convert from Int64 data
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

        Return blnReturnValue
    End Function

#End Region

End Class
