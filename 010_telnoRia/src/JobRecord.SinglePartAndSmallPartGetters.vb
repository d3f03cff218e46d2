' Turns a loosely typed source value into one typed job setting, with one method per setting, and
' falls back to the value held by objJobDefaults when no source value is given. Each method first
' sets its function-name result to 0, False or the empty string. It then either reads the default
' or branches on the exact runtime type of the argument and converts with CDec, CInt, CBool or
' CStr. Any exception raised inside is passed to bsGlobals.objExceptHandle, and the pre-set result
' is returned, so callers get a value back rather than an error. The methods share no state except
' objJobDefaults and can be called in any order.
Imports System.ComponentModel

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region "Declarations"

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns a Decimal. With no argument it reads objJobDefaults.PIPXMin; otherwise it converts
    ''' the argument according to its exact runtime type. The result starts at 0 and every branch
    ''' assigns a non-Nothing value, so the Nullable result is never Nothing on these paths.
    ''' </summary>
    Public Function PIPXMin_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        ' The function name acts as the return variable. Setting it to 0 first gives the value
        ' returned when no type branch matches or when the Catch handles an exception.
        PIPXMin_ = 0
        Try
            If objSourceData Is Nothing Then
                ' Reading .Value on a Nullable that holds no value throws
                ' InvalidOperationException. The Catch handles it, so an unset default yields 0.
                PIPXMin_ = objJobDefaults.PIPXMin.Value
            Else
                ' The checks compare exact types with Is. A Double, Single or Byte argument
                ' therefore matches no branch and the method returns 0. A Nothing argument never
                ' reaches here because it takes the default path above.
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' Visual Basic converts True to -1 and False to 0, so passing True gives -1D.
                    PIPXMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' IsNumeric screens the text so that CDec does not throw on it. "12.5" becomes
                    ' 12.5D, while "abc" takes the Else branch and gives 0. Both checks follow the
                    ' current culture's number format.
                    If IsNumeric(objSourceData) Then
                        PIPXMin_ = CDec(objSourceData)
                    Else
                        PIPXMin_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    PIPXMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    PIPXMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    PIPXMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    PIPXMin_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            ' The exception is reported together with the declaring type's full name and this
            ' method's name, both read by reflection. The conversion's assignment never completed,
            ' so the caller receives 0.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Follows the same conversion rules as PIPXMin_, but reads objJobDefaults.PIPYMin when called
    ''' without an argument.
    ''' </summary>
    Public Function PIPYMin_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        PIPYMin_ = 0
        Try
            If objSourceData Is Nothing Then
                ' If the PIPYMin default holds no value, .Value throws here, the exception is
                ' caught, and 0 is returned.
                PIPYMin_ = objJobDefaults.PIPYMin.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    PIPYMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' A signed numeric string converts directly; for example, "-3" gives -3D.
                        PIPYMin_ = CDec(objSourceData)
                    Else
                        PIPYMin_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    PIPYMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    PIPYMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    PIPYMin_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    PIPYMin_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns an Integer. Every conversion uses CInt, which rounds fractions to the nearest even
    ''' integer, so a Decimal 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Function PlotDirection_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        PlotDirection_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset PlotDirection default throws on .Value, and the method returns 0.
                PlotDirection_ = objJobDefaults.PlotDirection.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' True becomes -1 and False becomes 0.
                    PlotDirection_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' CInt rounds numeric strings as well, so "1.5" gives 2 and "2.5" also
                        ' gives 2.
                        PlotDirection_ = CInt(objSourceData)
                    Else
                        PlotDirection_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    PlotDirection_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    PlotDirection_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    ' An Int64 outside the Int32 range makes CInt throw OverflowException. The
                    ' Catch reports it and 0 is returned; for example, 5000000000 gives 0.
                    PlotDirection_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' Decimal input is rounded, not truncated: 7.6D gives 8.
                    PlotDirection_ = CInt(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_. A rejected input, such as
    ''' non-numeric text or an unmatched type, produces 0 rather than the GeometryScale default.
    ''' Callers therefore cannot tell an explicit 0 from a rejected value.
    ''' </summary>
    Public Function GeometryScale_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        GeometryScale_ = 0
        Try
            If objSourceData Is Nothing Then
                ' The default is used only when the argument itself is Nothing, not when it fails
                ' to convert.
                GeometryScale_ = objJobDefaults.GeometryScale.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    GeometryScale_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' For example, "0.75" gives 0.75D.
                        GeometryScale_ = CDec(objSourceData)
                    Else
                        GeometryScale_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    GeometryScale_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    GeometryScale_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    GeometryScale_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    GeometryScale_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns text. Without an argument it returns the SinglePrefix default. With an argument,
    ''' only String and Decimal inputs set the result; every other type returns the empty string.
    ''' </summary>
    Public Function SinglePrefix_(Optional objSourceData As Object = Nothing) As String
        SinglePrefix_ = ""
        Try
            If objSourceData Is Nothing Then
                ' Assigned directly with no .Value or conversion step, so the default's own value
                ' is returned unchanged.
                SinglePrefix_ = objJobDefaults.SinglePrefix
            Else
                ' Boolean, Int16, Int32 and Int64 inputs fall into empty branches and leave the
                ' result as the empty string. For example, passing the integer 5 returns "".
                If objSourceData.GetType Is GetType(Boolean) Then
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A String argument is returned as is, including an empty string.
                    SinglePrefix_ = CStr(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' CStr formats the Decimal using the current culture and keeps its scale, so
                    ' 1.50D becomes "1.50" where the decimal separator is a period.
                    SinglePrefix_ = CStr(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Works like SinglePrefix_ but reads the SingleSuffix default. Only String and Decimal
    ''' arguments change the result from the empty string.
    ''' </summary>
    Public Function SingleSuffix_(Optional objSourceData As Object = Nothing) As String
        SingleSuffix_ = ""
        Try
            If objSourceData Is Nothing Then
                ' The default is passed through with no conversion.
                SingleSuffix_ = objJobDefaults.SingleSuffix
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                ElseIf objSourceData.GetType Is GetType(String) Then
                    SingleSuffix_ = CStr(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' A Decimal argument is turned into text with CStr; for example, 10D gives
                    ' "10".
                    SingleSuffix_ = CStr(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SmallDimension
    ''' default when no argument is given.
    ''' </summary>
    Public Function SmallDimension_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SmallDimension_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SmallDimension default is caught and yields 0.
                SmallDimension_ = objJobDefaults.SmallDimension.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' True gives -1D, which is a negative dimension.
                    SmallDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        SmallDimension_ = CDec(objSourceData)
                    Else
                        ' Non-numeric text such as "" or "n/a" gives 0, not the default.
                        SmallDimension_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SmallDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SmallDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SmallDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SmallDimension_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns text, using the same branches as SinglePrefix_ but reading the StartPointOverride
    ''' default. Numeric types other than Decimal return the empty string.
    ''' </summary>
    Public Function StartPointOverride_(Optional objSourceData As Object = Nothing) As String
        StartPointOverride_ = ""
        Try
            If objSourceData Is Nothing Then
                StartPointOverride_ = objJobDefaults.StartPointOverride
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                ElseIf objSourceData.GetType Is GetType(String) Then
                    ' A String argument is copied through as it is.
                    StartPointOverride_ = CStr(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' For example, 3D gives "3".
                    StartPointOverride_ = CStr(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns an Integer through CInt, so fractional inputs are rounded to even and values outside
    ''' the Int32 range return 0 through the Catch.
    ''' </summary>
    Public Function SingleEdgeAllowance_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        SingleEdgeAllowance_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SingleEdgeAllowance default throws on .Value, and the method returns 0.
                SingleEdgeAllowance_ = objJobDefaults.SingleEdgeAllowance.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SingleEdgeAllowance_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' For example, "4" gives 4 and "4.5" gives 4.
                        SingleEdgeAllowance_ = CInt(objSourceData)
                    Else
                        SingleEdgeAllowance_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SingleEdgeAllowance_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SingleEdgeAllowance_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SingleEdgeAllowance_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' A Decimal 5.5 gives 6, because rounding goes to the even neighbour.
                    SingleEdgeAllowance_ = CInt(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Boolean. Only a Boolean argument changes the result. A String such as "True", or
    ''' an integer such as 1, falls into an empty branch and returns False. A Decimal matches no
    ''' branch and also returns False.
    ''' </summary>
    Public Function SingleSummaryReport_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        SingleSummaryReport_ = False
        Try
            If objSourceData Is Nothing Then
                ' The default is assigned without .Value, so its own value is passed through
                ' unchanged.
                SingleSummaryReport_ = objJobDefaults.SingleSummaryReport
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' The Boolean argument is returned exactly as passed.
                    SingleSummaryReport_ = CBool(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SmallPartEdgeOffset
    ''' default when no argument is given.
    ''' </summary>
    Public Function SmallPartEdgeOffset_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SmallPartEdgeOffset_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SmallPartEdgeOffset default throws here and the method returns 0.
                SmallPartEdgeOffset_ = objJobDefaults.SmallPartEdgeOffset.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SmallPartEdgeOffset_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' For example, "-0.25" gives -0.25D, so negative offsets pass through
                        ' unchanged.
                        SmallPartEdgeOffset_ = CDec(objSourceData)
                    Else
                        SmallPartEdgeOffset_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SmallPartEdgeOffset_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SmallPartEdgeOffset_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SmallPartEdgeOffset_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SmallPartEdgeOffset_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns an Integer through CInt, following the same rounding and overflow behaviour as
    ''' PlotDirection_, and reads the StaydownPIPBridging default when no argument is given.
    ''' </summary>
    Public Function StaydownPIPBridging_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        StaydownPIPBridging_ = 0
        Try
            If objSourceData Is Nothing Then
                StaydownPIPBridging_ = objJobDefaults.StaydownPIPBridging.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' True gives -1 and False gives 0.
                    StaydownPIPBridging_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        StaydownPIPBridging_ = CInt(objSourceData)
                    Else
                        StaydownPIPBridging_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    StaydownPIPBridging_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    StaydownPIPBridging_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    ' An Int64 beyond the Int32 range overflows in CInt, and the method returns 0.
                    StaydownPIPBridging_ = CInt(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    ' For example, 1.5D gives 2 and 2.5D also gives 2.
                    StaydownPIPBridging_ = CInt(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Boolean on the same terms as SingleSummaryReport_, reading the EnableCutterBridge
    ''' default. String and integer arguments fall into empty branches and return False.
    ''' </summary>
    Public Function EnableCutterBridge_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        EnableCutterBridge_ = False
        Try
            If objSourceData Is Nothing Then
                ' Passed through without .Value or conversion.
                EnableCutterBridge_ = objJobDefaults.EnableCutterBridge
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    ' Only this branch can make the result True for a supplied argument.
                    EnableCutterBridge_ = CBool(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SMXArea default
    ''' when no argument is given.
    ''' </summary>
    Public Function SMXArea_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SMXArea_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SMXArea default throws on .Value and yields 0.
                SMXArea_ = objJobDefaults.SMXArea.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SMXArea_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' For example, "150" gives 150D.
                        SMXArea_ = CDec(objSourceData)
                    Else
                        SMXArea_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SMXArea_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SMXArea_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SMXArea_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SMXArea_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SMXDimension
    ''' default when no argument is given.
    ''' </summary>
    Public Function SMXDimension_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SMXDimension_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SMXDimension default is caught and gives 0.
                SMXDimension_ = objJobDefaults.SMXDimension.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SMXDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        SMXDimension_ = CDec(objSourceData)
                    Else
                        SMXDimension_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SMXDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SMXDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    ' Any Int64 value fits in a Decimal, so this branch cannot overflow.
                    SMXDimension_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SMXDimension_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Boolean on the same terms as SingleSummaryReport_, reading the
    ''' FillerPackingControl default. Arguments that are not Boolean leave the result False.
    ''' </summary>
    Public Function FillerPackingControl_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        FillerPackingControl_ = False
        Try
            If objSourceData Is Nothing Then
                ' The default value is returned unchanged.
                FillerPackingControl_ = objJobDefaults.FillerPackingControl
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    FillerPackingControl_ = CBool(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SKMinimumY default
    ''' when no argument is given.
    ''' </summary>
    Public Function SKMinimumY_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SKMinimumY_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SKMinimumY default throws on .Value and yields 0.
                SKMinimumY_ = objJobDefaults.SKMinimumY.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SKMinimumY_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        SKMinimumY_ = CDec(objSourceData)
                    Else
                        ' Text that IsNumeric rejects gives 0, not the default.
                        SKMinimumY_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SKMinimumY_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SKMinimumY_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SKMinimumY_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SKMinimumY_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns a Decimal, using the same type rules as PIPXMin_ and reading the SKMinimumX default
    ''' when no argument is given.
    ''' </summary>
    Public Function SKMinimumX_(Optional objSourceData As Object = Nothing) As Nullable(Of Decimal)
        SKMinimumX_ = 0
        Try
            If objSourceData Is Nothing Then
                ' An unset SKMinimumX default throws here and the method returns 0.
                SKMinimumX_ = objJobDefaults.SKMinimumX.Value
            Else
                If objSourceData.GetType Is GetType(Boolean) Then
                    SKMinimumX_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(String) Then
                    If IsNumeric(objSourceData) Then
                        ' For example, "2" gives 2D.
                        SKMinimumX_ = CDec(objSourceData)
                    Else
                        SKMinimumX_ = 0
                    End If
                ElseIf objSourceData.GetType Is GetType(Int16) Then
                    SKMinimumX_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int32) Then
                    SKMinimumX_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Int64) Then
                    SKMinimumX_ = CDec(objSourceData)
                ElseIf objSourceData.GetType Is GetType(Decimal) Then
                    SKMinimumX_ = CDec(objSourceData)
                End If
            End If
        Catch ex As Exception
            ' After reporting, the method returns the pre-set 0, because the failed assignment
            ' never stored a value.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

#End Region

End Class
