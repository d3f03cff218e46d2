' These JobRecord getters turn a loosely typed value, often Nothing, into a typed setting for
' drawing, post, print, NC and material fields. Each function first tries a plain VB conversion
' and returns it at once. Most then send Nothing on to the matching member of objJobDefaults, so
' calling them with no argument yields the job default. When the first conversion throws, a
' type-by-type chain tries again. Any exception that chain raises is passed to
' bsGlobals.objExceptHandle, and the function still returns whatever value it held by then. No
' state is shared between the getters other than reading objJobDefaults.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region " Smart Field Getters"
    ''' <summary>
    ''' Converts the argument to String with no default lookup. Any value VB can convert to String,
    ''' Nothing included, leaves through the first Return. So a Nothing argument comes back as
    ''' Nothing, not as the "" set below.
    ''' </summary>
    Public Function Mac2CodeVersion_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            ' CType to String accepts the primitive types tested below, for example Integer 42
            ' becomes "42". Object types with no string conversion throw here, and control passes
            ' to the second block.
            strTmpReturnValue = CType(objSourceData, String)
            Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        ' Reached only after the cast threw. strTmpReturnValue is still "", because the failed
        ' assignment never completed. A type with no branch below therefore yields "".
        Try
            If objSourceData Is Nothing Then
                strTmpReturnValue = ""
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' Reflection supplies the declaring type's full name and this method's name, so the
            ' report identifies which getter failed. Execution then continues to the Return with
            ' the value held so far.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        ' Holds "" unless a branch above assigned a converted string.
        Return strTmpReturnValue
    End Function

    ''' <summary>
    ''' Declared Long? but always returns a number. 0 stands for missing, non-numeric or failing
    ''' input, so callers cannot tell an explicit 0 from a bad value.
    ''' </summary>
    Public Function NumOfDynamicVars_(Optional ByVal objSourceData As Object = Nothing) As Long?
        Dim lngTmpReturnValue As Long = 0
        Try
            ' Nothing converts to 0 and returns here. Under VB rules True becomes -1, and numeric
            ' text such as "12" becomes 12.
            lngTmpReturnValue = CType(objSourceData, Long)
            Return lngTmpReturnValue
        Catch exCastException As Exception

        End Try
        ' Reached for input the cast rejected, for example text like "abc" or a Decimal beyond
        ' Long range. The branches below decide the result, with lngTmpReturnValue still 0.
        Try
            If objSourceData Is Nothing Then
                lngTmpReturnValue = 0
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                ' Boolean values already converted in the first Try, so in practice this branch
                ' repeats that conversion.
                lngTmpReturnValue = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' IsNumeric screens out text such as "abc", which then maps to 0 without raising a
                ' second exception. Text like "1E30" passes IsNumeric but overflows Long on the
                ' next line. The catch reports that overflow and 0 is returned.
                If IsNumeric(objSourceData) Then
                    lngTmpReturnValue = CType(objSourceData, Long)
                Else
                    lngTmpReturnValue = 0
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                ' Short and Integer widen to Long without loss, so these conversions cannot
                ' overflow.
                lngTmpReturnValue = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                lngTmpReturnValue = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngTmpReturnValue = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngTmpReturnValue = CType(objSourceData, Long)
            End If
        Catch ex As Exception
            ' After a reported failure the method still returns lngTmpReturnValue, which is 0
            ' unless an earlier branch assigned.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return lngTmpReturnValue
    End Function

#Region " OverRide Defaults"
    ''' <summary>
    ''' Unlike Mac2CodeVersion_, a Nothing argument falls through to objJobDefaults.PrimaryDrawing.
    ''' So PrimaryDrawing_() with no argument returns the job default, while any convertible value
    ''' overrides it.
    ''' </summary>
    Public Function PrimaryDrawing_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' This guard is needed because CType(Nothing, String) succeeds without error. Without
            ' it, Nothing would return here and the default lookup below would never run.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' This is the only path that reads objJobDefaults. If reading it throws, the catch
                ' reports the error and "" is returned.
                strTmpReturnValue = objJobDefaults.PrimaryDrawing
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' Decimal values normally converted in the first Try, so this branch repeats the
                ' same conversion.
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Same override-or-default pattern as PrimaryDrawing_, using objJobDefaults.PrimaryPost when
    ''' the argument is Nothing.
    ''' </summary>
    Public Function PrimaryPost_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' Without this Nothing check the PrimaryPost default would be skipped, because the
            ' cast above succeeds on Nothing.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Reached only for Nothing. Any non-Nothing value that converted has already been
                ' returned.
                strTmpReturnValue = objJobDefaults.PrimaryPost
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' A failure here, including one while reading objJobDefaults, is reported, and "" is
            ' returned.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Override-or-default getter whose fallback is objJobDefaults.SecondaryDrawing. A non-Nothing
    ''' convertible argument always wins over the default.
    ''' </summary>
    Public Function SecondaryDrawing_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' Returns only converted non-Nothing values. An empty string "" counts as an override
            ' and is returned, not replaced by the default.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing selects the stored default for the secondary drawing.
                strTmpReturnValue = objJobDefaults.SecondaryDrawing
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Override-or-default getter backed by objJobDefaults.SecondaryPost, with the same conversion
    ''' and failure rules as PrimaryPost_.
    ''' </summary>
    Public Function SecondaryPost_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' An explicit "" passes this check and overrides the default. Only Nothing reaches the
            ' lookup below.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Default taken when the caller supplied no value.
                strTmpReturnValue = objJobDefaults.SecondaryPost
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Override-or-default getter backed by objJobDefaults.DOITFile.
    ''' </summary>
    Public Function DOITFile_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' Convertible input such as a String path returns here unchanged.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing maps to the DOITFile default. Types the cast rejected fall through every
                ' branch and give "".
                strTmpReturnValue = objJobDefaults.DOITFile
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
#End Region
#Region " NullGetters"
    ''' <summary>
    ''' Same plain String conversion as Mac2CodeVersion_, with no default. Nothing returns Nothing
    ''' from the first Try, and unconvertible objects give "".
    ''' </summary>
    Public Function empty_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            ' A successful conversion always returns here, so the chain below handles only inputs
            ' that made CType throw.
            strTmpReturnValue = CType(objSourceData, String)
            Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                strTmpReturnValue = ""
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Boolean override-or-default getter backed by objJobDefaults.PrintNest. It is declared
    ''' Boolean? but always returns True or False.
    ''' </summary>
    Public Function PrintNest_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim blnTmpReturnValue As Boolean
        Try
            ' VB conversion rules apply here. Nonzero numbers give True and 0 gives False, "True"
            ' and "False" text is parsed, and numeric text such as "0" gives False. Text like
            ' "yes" throws.
            blnTmpReturnValue = CType(objSourceData, Boolean)
            ' Nothing converts to False without error. This check keeps that False from masking
            ' the default.
            If objSourceData IsNot Nothing Then Return blnTmpReturnValue
        Catch exCastException As Exception

        End Try
        ' After a throw, blnTmpReturnValue is still False. Only the Boolean branch assigns here,
        ' so rejected input such as "yes" yields False rather than the default.
        Try
            If objSourceData Is Nothing Then
                ' Nothing takes the PrintNest default.
                blnTmpReturnValue = objJobDefaults.PrintNest
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                blnTmpReturnValue = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return blnTmpReturnValue
    End Function
    ''' <summary>
    ''' Boolean override-or-default getter backed by objJobDefaults.PrintSingleParts, following the
    ''' same rules as PrintNest_.
    ''' </summary>
    Public Function PrintSingleParts_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim blnTmpReturnValue As Boolean
        Try
            blnTmpReturnValue = CType(objSourceData, Boolean)
            ' For example, Integer 5 returns True and String "False" returns False. Nothing
            ' continues to the default lookup.
            If objSourceData IsNot Nothing Then Return blnTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is read only when no value was passed.
                blnTmpReturnValue = objJobDefaults.PrintSingleParts
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                blnTmpReturnValue = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return blnTmpReturnValue
    End Function
    ''' <summary>
    ''' Boolean override-or-default getter backed by objJobDefaults.PartNameRecNum. Unparsable text
    ''' falls back to False, not to the default.
    ''' </summary>
    Public Function PartNameRecNum_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim blnTmpReturnValue As Boolean
        Try
            blnTmpReturnValue = CType(objSourceData, Boolean)
            ' Nothing converts to False, so this check is what allows the default below to apply.
            If objSourceData IsNot Nothing Then Return blnTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Used only when the argument is Nothing.
                blnTmpReturnValue = objJobDefaults.PartNameRecNum
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                blnTmpReturnValue = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return blnTmpReturnValue
    End Function
    ''' <summary>
    ''' Integer override-or-default getter backed by objJobDefaults.MeasurementSystem. It is
    ''' declared Integer? but always returns a number.
    ''' </summary>
    Public Function MeasurementSystem_(Optional ByVal objSourceData As Object = Nothing) As Integer?
        Dim intTmpReturnValue As Integer = 0
        Try
            ' Short 2 becomes 2, and numeric text is rounded with halves to even, so "2.5" gives 2
            ' and "3.5" gives 4. Nothing converts to 0 and continues to the default lookup.
            intTmpReturnValue = CType(objSourceData, Integer)
            If objSourceData IsNot Nothing Then Return intTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Reads the default through .Value. The first cast has already stored 0, so if
                ' this read throws, the catch reports it and 0 is returned.
                intTmpReturnValue = objJobDefaults.MeasurementSystem.Value
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then
                ' Short and Integer values normally converted in the first Try already, so these
                ' branches repeat that conversion.
                intTmpReturnValue = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intTmpReturnValue = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then
                intTmpReturnValue = CType(objSourceData, Integer)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return intTmpReturnValue
    End Function
    ''' <summary>
    ''' String override-or-default getter backed by objJobDefaults.NCCodeExtension.
    ''' </summary>
    Public Function NCCodeExtension_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' A converted extension such as "nc" is returned as given. Only Nothing reaches the
            ' default.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing selects the configured NC code extension default.
                strTmpReturnValue = objJobDefaults.NCCodeExtension
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Boolean override-or-default getter backed by objJobDefaults.PrimaryDrawingScrap.
    ''' </summary>
    Public Function PrimaryDrawingScrap_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim blnTmpReturnValue As Boolean
        Try
            blnTmpReturnValue = CType(objSourceData, Boolean)
            ' Numbers and "True"/"False" text convert under VB rules and return here. Nothing
            ' continues below.
            If objSourceData IsNot Nothing Then Return blnTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Default applied when no value was passed.
                blnTmpReturnValue = objJobDefaults.PrimaryDrawingScrap
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                blnTmpReturnValue = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return blnTmpReturnValue
    End Function
    ''' <summary>
    ''' Boolean override-or-default getter backed by objJobDefaults.SecondaryDrawingScrap, mirroring
    ''' PrimaryDrawingScrap_.
    ''' </summary>
    Public Function SecondaryDrawingScrap_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        Dim blnTmpReturnValue As Boolean
        Try
            blnTmpReturnValue = CType(objSourceData, Boolean)
            ' Nothing converts to False, so this check is needed to reach the default.
            If objSourceData IsNot Nothing Then Return blnTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only Nothing arrives here with a default to apply.
                blnTmpReturnValue = objJobDefaults.SecondaryDrawingScrap
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                blnTmpReturnValue = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return blnTmpReturnValue
    End Function
    ''' <summary>
    ''' Plain String conversion with no objJobDefaults lookup. Nothing returns Nothing from the
    ''' first Try.
    ''' </summary>
    Public Function DefaultACADPrinter_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' Returns unconditionally after a successful cast, so the Nothing branch below never
            ' assigns for a Nothing argument.
            Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                strTmpReturnValue = ""
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' String override-or-default getter backed by objJobDefaults.DefaultMaterial.
    ''' </summary>
    Public Function DefaultMaterial_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strTmpReturnValue As String = ""
        Try
            strTmpReturnValue = CType(objSourceData, String)
            ' Any convertible non-Nothing value, including "", overrides the material default.
            If objSourceData IsNot Nothing Then Return strTmpReturnValue
        Catch exCastException As Exception

        End Try
        Try
            If objSourceData Is Nothing Then
                ' Nothing selects the default material.
                strTmpReturnValue = objJobDefaults.DefaultMaterial
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then
                strTmpReturnValue = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTmpReturnValue = CType(objSourceData, String)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        Return strTmpReturnValue
    End Function
    ''' <summary>
    ''' Takes no first cast. Nothing yields the current local time and a Date passes through
    ''' unchanged. Every other type, date text included, keeps the default Date value,
    ''' Date.MinValue. The result is declared Date? but is never Nothing.
    ''' </summary>
    Public Function DateCreated_(Optional ByVal objSourceData As Object = Nothing) As Date?
        Dim dtTmpReturnValue As Date
        Try
            If objSourceData Is Nothing Then
                ' Now() is read on each call, so two calls made with no argument return different
                ' timestamps.
                dtTmpReturnValue = Now()
            ElseIf objSourceData.GetType Is GetType(Boolean) Then

            ElseIf objSourceData.GetType Is GetType(String) Then

            ElseIf objSourceData.GetType Is GetType(Short) Then

            ElseIf objSourceData.GetType Is GetType(Integer) Then

            ElseIf objSourceData.GetType Is GetType(Long) Then

            ElseIf objSourceData.GetType Is GetType(Date) Then
                ' Only an actual Date object is accepted. A String such as a date in text form is
                ' not parsed by any branch here.
                dtTmpReturnValue = CType(objSourceData, Date)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
        ' Holds Date.MinValue when no branch assigned, either for an unlisted type or after a
        ' reported failure.
        Return dtTmpReturnValue
    End Function

#End Region
#End Region

End Class
