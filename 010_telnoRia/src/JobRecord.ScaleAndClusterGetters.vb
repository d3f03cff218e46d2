' Resolves job settings from an untyped source value: four Boolean flags, four Decimal values (the
' tolerance angle and three scale factors), six cluster strings and a cluster part count. Each
' method first applies a VB CType conversion to its own result type and returns at once when the
' input is not Nothing. Only Nothing or a rejected conversion reaches a second block, where
' Nothing takes the matching member of objJobDefaults and the remaining types are checked one by
' one. Because only Nothing selects a default, an explicit False, 0 or empty string is kept as
' given. No method calls another, so they can be used in any order, and exceptions in the second
' block go to objExceptHandle instead of reaching the caller.
Partial Public Class JobRecord
    Inherits clsReturnValueBase


#Region "Declarations"
#End Region

#Region "Properties/Functions"

    ''' <summary>
    ''' Resolves the long-edge text display flag. The result type is nullable, but every path ends
    ''' in Return blnTemp or Return enReturn, and both are plain Booleans, so callers never receive
    ''' a null from this method.
    ''' </summary>
    Public Function IsTextDisplayLongEdge_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' Text Display based on Long Edge
        ' charField "bitTextDisplayLongEdge" nvarchar(max)
        Dim enReturn As Boolean = Nothing
        ' The first Try converts with VB rules and returns at once unless the value is Nothing. The
        ' type checks below run only when CType threw or the value is Nothing. Numbers convert as
        ' zero to False and non-zero to True, and strings such as "True", "false" or "1" also
        ' succeed here.
        Try
            Dim blnTemp As Boolean
            ' CType of Nothing to Boolean does not throw and yields False, which is why the
            ' Nothing test comes after the conversion rather than relying on the Catch.
            blnTemp = CType(objSourceData, Boolean)

            ' Example: an Integer 5 converts to True and returns here, and the string "0" converts
            ' to False and also returns here without consulting the defaults.
            If objSourceData IsNot Nothing Then Return blnTemp
        Catch ex As Exception
        End Try
        ' Reached only with Nothing or after a failed conversion. A string CType rejects, such as
        ' "yes", lands in the String branch and prints. The method then returns False because
        ' enReturn is a plain Boolean.
        Try
            If objSourceData Is Nothing Then
                ' The default is read from objJobDefaults on every call with Nothing; this class
                ' keeps no copy of it.
                enReturn = objJobDefaults.IsTextDisplayLongEdge
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                enReturn = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) OrElse objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                ' Debug.Print is compiled only into builds that define DEBUG, so in other builds a
                ' rejected string passes with no output and the method returns False.
                Debug.Print("Improper type. Wanted Boolean/Bit got {0}", objSourceData.GetType.ToString)
            End If
        Catch ex As Exception
            ' Any exception in this block is handed to objExceptHandle together with this class's
            ' full name and the method name. Execution then continues to the Return below instead
            ' of propagating.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Holds False unless the Nothing or Boolean branch assigned it, since Boolean = Nothing
        ' stores False.
        Return enReturn
    End Function

    ''' <summary>
    ''' Resolves the part-rotation text display flag with the same two-stage conversion as the
    ''' long-edge flag. Example: "true" in any letter case converts to True in the first Try, while
    ''' Nothing yields objJobDefaults.IsTextDisplayPartRotation.
    ''' </summary>
    Public Function IsTextDisplayPartRotation_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' Text display based on Part Rotation
        ' charField "bitTextDisplayPartRotation"  nvarchar(max)
        Dim enReturn As Boolean = Nothing

        Try
            Dim blnTemp As Boolean
            ' Converting Nothing here yields False without an exception, so the test below must
            ' separate "no value" from an explicit False.
            blnTemp = CType(objSourceData, Boolean)

            ' Given Nothing, the conversion above produced False but this test fails, so control
            ' moves on to read the default instead of returning that False.
            If objSourceData IsNot Nothing Then Return blnTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only reached for Nothing. A supplied False never gets here and so never picks up
                ' the default.
                enReturn = objJobDefaults.IsTextDisplayPartRotation
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                enReturn = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) OrElse objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                ' A string that CType could not read as a Boolean ends here, and enReturn keeps
                ' its initial False.
                Debug.Print("Improper type. Wanted Boolean/Bit got {0}", objSourceData.GetType.ToString)
            End If
        Catch ex As Exception
            ' Reports the failure with the declaring type and method name, then falls through so
            ' the caller still receives a Boolean.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' False unless the Nothing or Boolean branch above assigned a value.
        Return enReturn
    End Function

    ''' <summary>
    ''' Resolves the reduce-scale text display flag. Inputs map as in the other flag getters:
    ''' Nothing selects objJobDefaults.IsTextDisplayReduceScale, a numeric value gives True when
    ''' non-zero, and an unreadable string gives False.
    ''' </summary>
    Public Function IsTextDisplayReduceScale_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' Resize Text if Out of Bounds
        ' charField "bitTextDisplayReduceScale"  nvarchar(max)
        Dim enReturn As Boolean = Nothing
        Try
            Dim blnTemp As Boolean
            ' A boxed Short, Integer or Long always converts here, because VB maps zero to False
            ' and any other number to True.
            blnTemp = CType(objSourceData, Boolean)

            ' Example: 0L returns False here, and -3 returns True.
            If objSourceData IsNot Nothing Then Return blnTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default replaces the result only when nothing was supplied.
                enReturn = objJobDefaults.IsTextDisplayReduceScale
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                enReturn = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) OrElse objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted Boolean/Bit got {0}", objSourceData.GetType.ToString)
            End If
        Catch ex As Exception
            ' After reporting, the method still returns enReturn, so a failure while reading the
            ' default leaves the result at False.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return enReturn
    End Function

    ''' <summary>
    ''' Resolves the tolerance angle as a Decimal. The result type is nullable, but curTemp is a
    ''' plain Decimal, so a null is never returned. An explicit 0 is kept as 0, and only Nothing
    ''' reads objJobDefaults.ToleranceAngle.
    ''' </summary>
    Public Function ToleranceAngle_(Optional ByVal objSourceData As Object = Nothing) As Decimal?
        ' Tolerance Angle

        Dim curTemp As Decimal = 0
        ' The first Try returns any non-Nothing value CType to Decimal accepts. True becomes -1 and
        ' False becomes 0, Short, Integer and Long widen without loss, and numeric strings are parsed.
        Try
            ' CType of Nothing to Decimal yields 0 without throwing, so Nothing is told apart by
            ' the test below rather than by the Catch.
            curTemp = CType(objSourceData, Decimal)

            If objSourceData IsNot Nothing Then Return curTemp
        Catch ex As Exception
        End Try
        ' Reached only with Nothing or when the conversion above threw. The type checks below repeat the same
        ' casts, so a value that failed above usually fails again and goes to the handler.
        Try
            If objSourceData Is Nothing Then
                ' Reached only for Nothing. A value of 0 passed in explicitly returns from the
                ' first Try and does not reach this branch.
                curTemp = objJobDefaults.ToleranceAngle
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    curTemp = CType(objSourceData, Decimal)
                Else
                    ' Assigning Nothing to a Decimal stores 0, so a string such as "abc" ends as
                    ' 0, not as null and not as the default.
                    curTemp = Nothing
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                curTemp = CType(objSourceData, Decimal)
            End If
        Catch ex As Exception
            ' The exception is reported and swallowed. curTemp keeps whatever it held before the
            ' failing line, which is 0 when the cast threw.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Example: "12.5" returns 12.5 from the first Try, while "abc" falls through to here and
        ' returns 0.
        Return curTemp
    End Function

    ''' <summary>
    ''' Resolves the length scale factor. A caller who wants the default must pass Nothing, because
    ''' 0 is returned as 0 and is not treated as unset.
    ''' </summary>
    Public Function LengthScaleFactor_(Optional ByVal objSourceData As Object = Nothing) As Decimal?
        ' Length Scale Factor
        ' fiellJobs.> charField "dblLengthScaleFactor"  nvarchar(max)

        Dim curTemp As Decimal = 0
        Try
            ' Example: an Integer 2 becomes 2D, and True becomes -1D, following VB's numeric value
            ' for True.
            curTemp = CType(objSourceData, Decimal)

            If objSourceData IsNot Nothing Then Return curTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default is assigned only when no source value was given.
                curTemp = objJobDefaults.LengthScaleFactor
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    ' A string that IsNumeric accepts but whose value lies beyond Decimal's range
                    ' throws here; the handler reports it and 0 is returned.
                    curTemp = CType(objSourceData, Decimal)
                Else
                    ' A non-numeric string yields 0 here, since Nothing converts to Decimal zero.
                    curTemp = Nothing
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                curTemp = CType(objSourceData, Decimal)
            End If
        Catch ex As Exception
            ' Logs the failure under this class and method name and keeps the method returning a
            ' Decimal rather than throwing.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Either 0, the default, or a value converted in this block.
        Return curTemp
    End Function

    ''' <summary>
    ''' Resolves the width scale factor with the same rules as the length scale factor: only Nothing
    ''' selects the default, and every other input is converted or ends as 0.
    ''' </summary>
    Public Function WidthScaleFactor_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

        ' Width Scale Factor
        ' fiellJobs.> charField "dblWidthScaleFactor"   nvarchar(max)

        Dim curTemp As Decimal = 0
        Try
            ' Example: "1.25" returns 1.25 here, and a Long 3 returns 3D.
            curTemp = CType(objSourceData, Decimal)

            ' Nothing gives 0 from the conversion above, but this test sends it on to the default
            ' lookup instead of returning that 0.
            If objSourceData IsNot Nothing Then Return curTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Read from objJobDefaults on each call with Nothing.
                curTemp = objJobDefaults.WidthScaleFactor
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    curTemp = CType(objSourceData, Decimal)
                Else
                    ' Leaves 0 for text that is not a number.
                    curTemp = Nothing
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                curTemp = CType(objSourceData, Decimal)
            End If
        Catch ex As Exception
            ' Failures here are reported with the declaring type and method name and then
            ' swallowed.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Returns the value built in the second block, 0 when no branch assigned.
        Return curTemp
    End Function

    ''' <summary>
    ''' Resolves the auto scale factor. As with the other Decimal getters, the first conversion
    ''' decides almost every input, and only Nothing reads objJobDefaults.AutoScaleFactor.
    ''' </summary>
    Public Function AutoScaleFactor_(Optional ByVal objSourceData As Object = Nothing) As Decimal?
        ' Auto Scale Factor
        ' charField "dblAutoScaleFactor"   nvarchar(max)

        Dim curTemp As Decimal = 0
        Try
            ' Booleans convert too, with True becoming -1 and False becoming 0, so a flag passed
            ' here by mistake yields a number rather than an error.
            curTemp = CType(objSourceData, Decimal)

            ' A 0 supplied by the caller returns here as 0 and is not replaced by the default.
            If objSourceData IsNot Nothing Then Return curTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Reached only when no source value was given.
                curTemp = objJobDefaults.AutoScaleFactor
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    curTemp = CType(objSourceData, Decimal)
                Else
                    ' A string that is not a number leaves 0.
                    curTemp = Nothing
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                curTemp = CType(objSourceData, Decimal)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                curTemp = CType(objSourceData, Decimal)
            End If
        Catch ex As Exception
            ' Reports the exception and continues, so callers get curTemp instead of an error.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' 0 unless a branch above assigned a value.
        Return curTemp
    End Function

    ''' <summary>
    ''' Resolves the horizontal-only flag. Example: Nothing returns objJobDefaults.HorizontalOnly, 1
    ''' returns True, and a string CType rejects returns False after a debug print.
    ''' </summary>
    Public Function HorizontalOnly_(Optional ByVal objSourceData As Object = Nothing) As Boolean?
        ' Edge box only as horizontal/vertical (no part rotation)
        ' charField "bitHorizontalOnly"  nvarchar(max)
        Dim enReturn As Boolean = Nothing

        Try
            Dim blnTemp As Boolean
            ' No exception for Nothing; the conversion yields False and the test below decides
            ' whether that is used.
            blnTemp = CType(objSourceData, Boolean)

            ' Any non-Nothing value CType accepts ends the method here.
            If objSourceData IsNot Nothing Then Return blnTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default replaces the result only when the input was Nothing.
                enReturn = objJobDefaults.HorizontalOnly
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                enReturn = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) OrElse objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                ' Only printed in builds that define DEBUG; otherwise the rejected value passes
                ' with no trace and the method returns False.
                Debug.Print("Improper type. Wanted Boolean/Bit got {0}", objSourceData.GetType.ToString)
            End If
        Catch ex As Exception
            ' Reports the failure under this method's name and still returns a Boolean.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' False unless the Nothing or Boolean branch assigned a value.
        Return enReturn
    End Function


    ''' <summary>
    ''' Resolves the cluster name as text. An empty string is not Nothing, so "" is returned as is
    ''' and does not trigger objJobDefaults.ClusterName.
    ''' </summary>
    Public Function ClusterName_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Name
        ' charField "charClusterName"   NVARCHAR(max)

        Dim strTemp As String = ""
        ' CType to String already succeeds for Boolean ("True"), Short, Integer, Long and Decimal.
        ' The type checks below therefore only see Nothing and values that this conversion rejected.
        Try
            strTemp = CType(objSourceData, String)

            ' Example: an Integer 7 returns "7" here, and True returns "True".
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only reached for Nothing. A type that no branch names leaves the initial "" as
                ' the result.
                strTemp = objJobDefaults.ClusterName
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' The exception is reported with the class and method name, and the method returns
            ' strTemp as it stood.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' "", the default, or text converted in the second block.
        Return strTemp

    End Function

    ''' <summary>
    ''' Resolves the cluster location point as text. The value is not parsed or checked as a point,
    ''' so any text is returned unchanged, and only Nothing reads
    ''' objJobDefaults.ClusterLocationPoint.
    ''' </summary>
    Public Function ClusterLocationPoint_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Location Point
        ' charField "charClusterLocationPoint"  NVARCHAR(max)

        Dim strTemp As String = ""
        Try
            strTemp = CType(objSourceData, String)

            ' CType of Nothing to String yields Nothing without throwing, so this test is what
            ' sends Nothing on to the default.
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Whatever the default holds is returned as it is.
                strTemp = objJobDefaults.ClusterLocationPoint
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' Reports and swallows the exception so the caller still receives a string.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' "" unless a branch above assigned a value.
        Return strTemp

    End Function

    ''' <summary>
    ''' Resolves the cluster normal vector as unparsed text. Nothing reads
    ''' objJobDefaults.ClusterNormalVector, and a number or Boolean is turned into its string form
    ''' by the first Try.
    ''' </summary>
    Public Function ClusterNormalVector_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Normal Vector
        ' charField "charClusterNormalVector" NVARCHAR(max)

        Dim strTemp As String = ""
        Try
            strTemp = CType(objSourceData, String)

            ' Any value CType accepts, including "", returns here.
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' The default applies only when no value was given.
                strTemp = objJobDefaults.ClusterNormalVector
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' The failure is reported under this method's name and the method carries on to its
            ' Return.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Returns the string built in the second block, or "".
        Return strTemp

    End Function

    ''' <summary>
    ''' Resolves the cluster rotation as text, returned as given without numeric parsing. Nothing
    ''' reads objJobDefaults.ClusterRotation.
    ''' </summary>
    Public Function ClusterRotation_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Rotation
        ' charField "charClusterRotation"  NVARCHAR(max)

        Dim strTemp As String = ""
        Try
            strTemp = CType(objSourceData, String)

            ' A Decimal such as 1.5 returns here as its string form.
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                ' Only Nothing reaches the default.
                strTemp = objJobDefaults.ClusterRotation
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' Reports the error and lets the method fall through to its Return.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' Returns "" when no branch above assigned a value.
        Return strTemp

    End Function

    ''' <summary>
    ''' Resolves the first cluster expansion text. It follows the same rules as the other cluster
    ''' strings: only Nothing reads objJobDefaults.ClusterExpansion1, and "" passed in stays "".
    ''' </summary>
    Public Function ClusterExpansion1_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Expansion 1
        ' charField "charClusterExpansion1"  NVARCHAR(max)

        Dim strTemp As String = ""
        Try
            strTemp = CType(objSourceData, String)

            ' Every non-Nothing value that CType turns into a string returns here.
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                strTemp = objJobDefaults.ClusterExpansion1
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' Reported with the class and method name, then swallowed.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return strTemp

    End Function

    ''' <summary>
    ''' Resolves the second cluster expansion text. Only Nothing reads
    ''' objJobDefaults.ClusterExpansion2, and a value of a type CType rejects that no branch names
    ''' returns "".
    ''' </summary>
    Public Function ClusterExpansion2_(Optional ByVal objSourceData As Object = Nothing) As String
        ' JOB: 3D Cluster Expansion 2
        ' charField "charClusterExpansion2" NVARCHAR(max)
        Dim strTemp As String = ""
        Try
            strTemp = CType(objSourceData, String)

            ' Returns here for any value CType accepts, including "".
            If objSourceData IsNot Nothing Then Return strTemp
        Catch ex As Exception
        End Try
        Try
            If objSourceData Is Nothing Then
                strTemp = objJobDefaults.ClusterExpansion2
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(String) Then
                strTemp = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Short) OrElse objSourceData.GetType Is GetType(Integer) OrElse objSourceData.GetType Is GetType(Long) Then
                Debug.Print("Improper type. Wanted String got {0}", objSourceData.GetType.ToString)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                strTemp = CType(objSourceData, String)
            End If
        Catch ex As Exception
            ' Any exception is reported and the method still returns a string.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return strTemp

    End Function

''' <summary>
''' Resolves the cluster part count. Unlike the other getters, the result type is a plain Long, so 0
''' stands for both an explicit zero and an unusable value. Example: "12" returns 12, True returns
''' -1.
''' </summary>
Public Function ClusterParts_(Optional ByVal objSourceData As Object = Nothing) As Long
        ' JOB: 3D Cluster Parts
        ' charField "intClusterParts" NVARCHAR(max)


        Dim lngTemp As Long = 0
        Try
            ' CType to Long rounds fractions to the nearest even integer, so Decimal 2.5 becomes 2
            ' and 3.5 becomes 4. Nothing becomes 0 without throwing.
            lngTemp = CType(objSourceData, Long)

            If objSourceData IsNot Nothing Then Return lngTemp
        Catch ex As Exception
        End Try
        ' Reached only with Nothing or after the first conversion threw, for example on a
        ' non-numeric string or an out-of-range Decimal.
        Try
            If objSourceData Is Nothing Then
                ' Only reached for Nothing; an explicit 0 returns from the first Try.
                lngTemp = objJobDefaults.ClusterParts
            ElseIf objSourceData.GetType Is GetType(Boolean) Then
                lngTemp = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(String) Then
                If IsNumeric(objSourceData) Then
                    lngTemp = CType(objSourceData, Long)
                Else
                    ' Nothing assigned to a Long stores 0, so non-numeric text yields 0.
                    lngTemp = Nothing
                End If
            ElseIf objSourceData.GetType Is GetType(Short) Then
                lngTemp = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Integer) Then
                lngTemp = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngTemp = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Long) Then
                lngTemp = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                lngTemp = CType(objSourceData, Long)
            End If
        Catch ex As Exception
            ' Reports the failure and continues, so the caller receives lngTemp rather than an
            ' exception.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        ' 0, the default, or a value converted in the second block.
        Return lngTemp

    End Function

#End Region

End Class
