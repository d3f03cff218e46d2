''' ******************************************************************************************************
''' * Type:       Class
''' * Name:       JobRecord
''' * 
''' * Purpose:    Data for a Job
''' * 
''' * Inputs:     None
''' * 
''' * Notes:      None
''' * 
''' ******************************************************************************************************
Partial Public Class JobRecord
   Inherits telnoRia.clsReturnValueBase

#Region " Event to indicate Record Has Been Modified "
   ''' <summary>
   ''' Signature for handlers of the record-modified notification; the single argument carries a
   ''' property name as a string.
   ''' </summary>
   Public Delegate Sub RecordModifiedEventHandler(ByVal psPropertyName As String)
#End Region

#Region " Job Defaults Accessor Members "
   ''' <summary>
   ''' Returns the SKCutoffControl flag, reading the job default when the argument is Nothing and
   ''' returning a Boolean argument as given. The result is wrapped from a plain Boolean, so callers
   ''' never receive Nothing even though the return type allows it.
   ''' </summary>
   Public Function SKCutoffControl_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

      ' Starts as False, which is what comes back from any path that does not assign it, including
      ' a caught error.
      Dim bTemp As Boolean

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            bTemp = objJobDefaults.SKCutoffControl
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            bTemp = CBool(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) OrElse
                  objSourceData.GetType Is GetType(Int16) OrElse
                  objSourceData.GetType Is GetType(Int32) OrElse
                  objSourceData.GetType Is GetType(Int64) Then
            End If
         End If

      Catch ex As Exception
         ' Reflection supplies the declaring class and method name so the log points at this
         ' getter; execution then continues and the current bTemp is returned rather than the
         ' error propagating.
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return bTemp
   End Function

   ''' <summary>
   ''' Returns the X pin trim amount as text. The function name is given the job default before the
   ''' Try, so that default is what comes back for a Boolean, a Double or any other unmatched type,
   ''' and also when a conversion throws.
   ''' </summary>
   Public Function PinTrimAmountX_(Optional ByVal objSourceData As Object = Nothing) As String

      PinTrimAmountX_ = objJobDefaults.PinTrimAmountX

      Try
         ' Assigns the same default already set above, so a Nothing argument and an unmatched type
         ' give identical results.
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            PinTrimAmountX_ = objJobDefaults.PinTrimAmountX
         Else
            ' A Boolean matches here and leaves the default unchanged instead of becoming "True"
            ' or "False".
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
               PinTrimAmountX_ = CStr(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               PinTrimAmountX_ = CStr(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               PinTrimAmountX_ = CStr(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               PinTrimAmountX_ = CStr(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               ' CStr formats with the current culture, so 1.5D can come back as "1.5" or "1,5"
               ' depending on the machine settings.
               PinTrimAmountX_ = CStr(objSourceData)
            End If
         End If

      Catch ex As Exception
         ' The default assigned before the Try is still the return value after the error is
         ' logged.
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try
   End Function

   ''' <summary>
   ''' iTemp starts at 0, so a non-numeric string, an unmatched type such as Double, or a caught
   ''' error all return 0. The result is never Nothing.
   ''' </summary>
   Public Function EnableMaterialTypeStacking_(Optional ByVal objSourceData As Object = Nothing) As Integer?

      Dim iTemp As Integer = 0

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            iTemp = CInt(objJobDefaults.EnableMaterialTypeStacking)
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ' CInt(True) is -1 in Visual Basic, not 1, so a True argument yields -1 and False
            ' yields 0.
            iTemp = CInt(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  ' CInt rounds halves to even: "2.5" gives 2 and "3.5" gives 4.
                  iTemp = CInt(objSourceData)
               Else
                  iTemp = 0
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               ' An Int64 outside the Integer range throws OverflowException here; the catch logs
               ' it and iTemp is still 0 when returned.
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               ' Decimal values round the same way, so 7.5D gives 8 and 6.5D gives 6.
               iTemp = CInt(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return iTemp
   End Function

   ''' <summary>
   ''' Returns the bridge radius as a Decimal. The local is a plain Decimal, so the result always
   ''' carries a value even though the return type is nullable.
   ''' </summary>
   Public Function BridgeRadius_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

      ' Assigning Nothing to a Decimal stores 0, so a non-numeric string or a type not listed
      ' below, such as Double, returns 0 rather than Nothing.
      Dim dTemp As Decimal = Nothing

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            ' If reading the default's Value throws, the catch logs it and 0 is returned.
            dTemp = objJobDefaults.BridgeRadius.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            ' CDec(True) is -1 and CDec(False) is 0.
            dTemp = CDec(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  ' IsNumeric guards the conversion so text like "abc" yields 0 without raising;
                  ' "12.5" converts to 12.5 under the current culture.
                  dTemp = CDec(objSourceData)
               Else
                  dTemp = Nothing
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               dTemp = CDec(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return dTemp
   End Function

   ''' <summary>
   ''' Follows the same rules as BridgeRadius_ with the ISMLArea default: Nothing gives the default,
   ''' True gives -1, and non-numeric text or an unlisted type gives 0.
   ''' </summary>
   Public Function ISMLArea_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

      Dim dTemp As Decimal = Nothing

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            dTemp = objJobDefaults.ISMLArea.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            dTemp = CDec(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  dTemp = CDec(objSourceData)
               Else
                  dTemp = Nothing
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               dTemp = CDec(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return dTemp
   End Function

   ''' <summary>
   ''' Same conversion rules as BridgeRadius_, reading the ISMLDimension default when the argument
   ''' is Nothing.
   ''' </summary>
   Public Function ISMLDimension_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

      Dim dTemp As Decimal = Nothing

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            dTemp = objJobDefaults.ISMLDimension.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            dTemp = CDec(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  dTemp = CDec(objSourceData)
               Else
                  dTemp = Nothing
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               dTemp = CDec(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return dTemp
   End Function

   ''' <summary>
   ''' Same conversion rules as BridgeRadius_, reading the ISMXArea default when the argument is
   ''' Nothing.
   ''' </summary>
   Public Function ISMXArea_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

      Dim dTemp As Decimal = Nothing

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            dTemp = objJobDefaults.ISMXArea.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            dTemp = CDec(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  dTemp = CDec(objSourceData)
               Else
                  dTemp = Nothing
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               dTemp = CDec(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return dTemp
   End Function

   ''' <summary>
   ''' Same conversion rules as BridgeRadius_, reading the ISMXDimension default when the argument
   ''' is Nothing.
   ''' </summary>
   Public Function ISMXDimension_(Optional ByVal objSourceData As Object = Nothing) As Decimal?

      Dim dTemp As Decimal = Nothing

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            dTemp = objJobDefaults.ISMXDimension.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            dTemp = CDec(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  dTemp = CDec(objSourceData)
               Else
                  dTemp = Nothing
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               dTemp = CDec(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
               dTemp = CDec(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      Return dTemp
   End Function

   ''' <summary>
   ''' Returns the rename-layers flag in two stages. A first, unlogged attempt converts the argument
   ''' straight to Boolean; only Nothing or a value whose conversion throws reaches the typed
   ''' branches, and a value that fails there ends as False.
   ''' </summary>
   Public Function RenameInsideLayers_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

      Dim bTemp As Boolean

      Try
         ' Late-bound conversion from Object: Nothing gives False, "True" or "false" parse as
         ' text, numbers give True when non-zero (5 gives True, 0 gives False), and text such as
         ' "abc" throws InvalidCastException, which is swallowed below.
         bTemp = objSourceData
         ' The return value has to be set before the early exit, because Exit Function skips the
         ' assignment at the end of the method.
         RenameInsideLayers_ = bTemp
         ' Leaving here skips the default lookup and the type checks for every value other
         ' than Nothing that converted.
         If objSourceData IsNot Nothing Then Exit Function
      Catch ex As Exception
      End Try

      ' Errors from the direct conversion are dropped silently so this block can still run; errors
      ' raised here are logged.
      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            ' A Nothing argument takes the job default from the RenameLayers setting.
            bTemp = objJobDefaults.RenameLayers
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            bTemp = CBool(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) OrElse
                  objSourceData.GetType Is GetType(Int16) OrElse
                  objSourceData.GetType Is GetType(Int32) OrElse
                  objSourceData.GetType Is GetType(Int64) Then
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      RenameInsideLayers_ = bTemp
   End Function

   ''' <summary>
   ''' Returns the FMA-file flag with the same two-stage flow as RenameInsideLayers_.
   ''' </summary>
   Public Function CreateFMAFile_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

      Dim bTemp As Boolean

      Try
         ' Same direct-conversion shortcut as RenameInsideLayers_. Only Nothing and values that
         ' fail to convert reach the branches below.
         bTemp = objSourceData
         CreateFMAFile_ = bTemp
         If objSourceData IsNot Nothing Then Exit Function
      Catch ex As Exception
      End Try


      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            ' If reading the default's Value throws, the catch logs it and False is returned.
            bTemp = objJobDefaults.CreateFMAFile.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            bTemp = CBool(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) OrElse
                  objSourceData.GetType Is GetType(Int16) OrElse
                  objSourceData.GetType Is GetType(Int32) OrElse
                  objSourceData.GetType Is GetType(Int64) Then
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      CreateFMAFile_ = bTemp
   End Function

   ''' <summary>
   ''' Returns the nest mode as an Integer. A direct conversion handles most inputs, and the typed
   ''' branches below cover a Nothing argument (the job default) and values that failed that
   ''' conversion.
   ''' </summary>
   Public Function NestMode_(Optional ByVal objSourceData As Object = Nothing) As Integer?

      ' Assigning Nothing to an Integer stores 0, which is what comes back when every conversion
      ' fails.
      Dim iTemp As Integer = Nothing

      Try
         iTemp = objSourceData    'v5.10 Verify Value is Nothing, else cast not allowed and will error
         ' Examples for the direct path: "3" returns 3, "2.5" returns 2 because halves round to
         ' even, True returns -1, and a Decimal 7.5 returns 8.
         NestMode_ = iTemp
         If objSourceData IsNot Nothing Then Exit Function
      Catch ex As Exception
      End Try

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            ' If reading the default's Value throws, the catch logs it and 0 is returned.
            iTemp = objJobDefaults.NestMode.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            iTemp = CInt(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  iTemp = CInt(objSourceData)
               Else
                  ' Reached only after non-numeric text has already failed the direct conversion,
                  ' so "abc" returns 0.
                  iTemp = 0
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               ' An Int64 too large for Integer has already failed the direct step and throws
               ' again here; the catch logs it and 0 is returned.
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               iTemp = CInt(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      NestMode_ = iTemp
   End Function

   ''' <summary>
   ''' Follows the same rules and examples as NestMode_, reading the StockDisplayFilter default when
   ''' the argument is Nothing; non-numeric text and overflowing Int64 values return 0.
   ''' </summary>
   Public Function StockDisplayFilter_(Optional ByVal objSourceData As Object = Nothing) As Integer?

      Dim iTemp As Integer = Nothing

      Try
         iTemp = objSourceData    'v5.10 Verify Value is Nothing, else cast not allowed and will error
         StockDisplayFilter_ = iTemp
         If objSourceData IsNot Nothing Then Exit Function
      Catch ex As Exception
      End Try

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            iTemp = objJobDefaults.StockDisplayFilter.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            iTemp = CInt(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) Then
               If IsNumeric(objSourceData) Then
                  iTemp = CInt(objSourceData)
               Else
                  iTemp = 0
               End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
               iTemp = CInt(objSourceData)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
               iTemp = CInt(objSourceData)
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      StockDisplayFilter_ = iTemp
   End Function

   ''' <summary>
   ''' Returns the nesting task summary flag with the same two-stage flow as RenameInsideLayers_.
   ''' Nothing returns the EnableNestingTaskSummary default, convertible values return their Boolean
   ''' value, and values that fail conversion return False.
   ''' </summary>
   Public Function EnableNestingTaskSummary_(Optional ByVal objSourceData As Object = Nothing) As Boolean?

      Dim bTemp As Boolean  'v4.18

      Try
         bTemp = objSourceData  'v4.18
         EnableNestingTaskSummary_ = bTemp   'v4.18
         If objSourceData IsNot Nothing Then Exit Function   'v4.18
      Catch ex As Exception
      End Try

      Try
         If objSourceData Is Nothing Then  'v2.074 caller requested default data
            ' If reading the default's Value throws, the catch logs it and False is returned.
            bTemp = objJobDefaults.EnableNestingTaskSummary.Value
         ElseIf objSourceData.GetType Is GetType(Boolean) Then
            bTemp = CBool(objSourceData)
         Else
            If objSourceData.GetType Is GetType(String) OrElse
                  objSourceData.GetType Is GetType(Int16) OrElse
                  objSourceData.GetType Is GetType(Int32) OrElse
                  objSourceData.GetType Is GetType(Int64) Then
            End If
         End If

      Catch ex As Exception
         bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
      End Try

      EnableNestingTaskSummary_ = bTemp
   End Function

#End Region


End Class
