' Converts loosely typed values passed as Object into the String, Long? and Boolean? results for
' the LabelInfo, nest, material, filler, cart and mirror members of PartRecord. Every method
' follows one pattern: a direct Visual Basic CType conversion is tried first and returned if it
' succeeds. Only if that conversion throws is the exception discarded and the runtime type checked
' against a fixed list to pick a fallback. The fallbacks are an empty string for text, -1 for
' non-numeric text or 0 when no branch applies for numbers, and False for the flag. The methods
' read and write no fields and share no state, so they may be called in any order, with or without
' an argument.
Imports Infragistics

Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged


#Region "UI Wrapper Properties"

    ''' <summary>
    ''' Returns the argument as text, or the empty string when no conversion applies. The same steps
    ''' are repeated in LabelInfo9_ to LabelInfo16_, NestPartRotation_ and OpenCartControlKey_, so
    ''' all of them give the same text for the same input.
    ''' </summary>
    Public Function LabelInfo8_(Optional objSourceData As Object = Nothing) As String

        ' Empty is the value returned when the conversion below throws and no type branch replaces
        ' it.
        Dim strReturnData As String = ""
        ' The Catch discards the exception, so an object with no String conversion goes on to the
        ' type checks instead of reaching the caller.
        Try
            ' Uses the Visual Basic String conversion, so 42 becomes "42" and True becomes "True".
            ' Nothing converts to Nothing and is returned here as is, not mapped to the empty
            ' string by the branch below.
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' From here on the code runs only after the conversion above threw. Types are compared
        ' exactly with Is, so an instance of a custom class matches no branch and keeps the empty
        ' string.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        ' Holds either the empty string or the result of a branch above.
        Return strReturnData

    End Function

    ''' <summary>
    ''' Same conversion as LabelInfo8_. The direct String conversion comes first, then the exact
    ''' type checks with the empty string as the fallback.
    ''' </summary>
    Public Function LabelInfo9_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            ' Nothing passes through this line unchanged and is returned as Nothing, so a caller
            ' that needs empty text must test for it.
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' The Nothing test comes first so that none of the GetType calls after it run on a Nothing
        ' value.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo10_, with the same steps and fallbacks as LabelInfo8_.
    ''' </summary>
    Public Function LabelInfo10_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            ' A Long such as 9000000000 converts here to "9000000000" and returns at once, so none
            ' of the type checks below run for it.
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo11_. A successful first conversion returns at once, and
    ''' otherwise the empty string is the result unless a listed type matches.
    ''' </summary>
    Public Function LabelInfo11_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' Reached only when the conversion above threw.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo12_, with the same behaviour as LabelInfo8_ for every input
    ''' type.
    ''' </summary>
    Public Function LabelInfo12_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            ' A Boolean gives "True" or "False" here, not "1" or "0".
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo13_, following the same try-then-check steps as the other text
    ''' members.
    ''' </summary>
    Public Function LabelInfo13_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' The branches run in order and stop at the first exact type match. A matching branch
        ' repeats the String conversion that already threw above.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo14_, matching LabelInfo8_.
    ''' </summary>
    Public Function LabelInfo14_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function


    ''' <summary>
    ''' Text conversion for LabelInfo15_, matching LabelInfo8_.
    ''' </summary>
    Public Function LabelInfo15_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' With no argument, objSourceData is Nothing, but the Try above has already returned by
        ' then.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Text conversion for LabelInfo16_, the last of the numbered LabelInfo text members in this
    ''' region.
    ''' </summary>
    Public Function LabelInfo16_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Returns a Long? that always holds a value, because every path returns the plain Long. The
    ''' value is -1 for text that is not numeric, and 0 when the argument is Nothing or is of an
    ''' unlisted type that fails to convert.
    ''' </summary>
    Public Function MaterialID_(Optional objSourceData As Object = Nothing) As Long?

        ' Starts at the Long default of 0. This value is kept when the conversion fails and no
        ' branch matches, for example for a Char argument.
        Dim lngReturnData As Long
        Try
            ' The Visual Basic Long conversion rounds halves to even, so "12.5" gives 12 and 13.5D
            ' gives 14. True gives -1, False gives 0 and Nothing gives 0, all returned at once.
            lngReturnData = CType(objSourceData, Long)
            Return lngReturnData
        Catch ex As Exception
        End Try

        ' Reached only after the conversion above threw, so the -1 set here is not what a Nothing
        ' argument gets.
        If objSourceData Is Nothing Then
            lngReturnData = -1
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Text such as "abc" fails both the first conversion and IsNumeric, and yields -1.
            ' Numeric text beyond the Long range, such as "1e30", passes IsNumeric, so the
            ' conversion on the next line throws again and that exception leaves the method.
            If IsNumeric(objSourceData) Then
                lngReturnData = CType(objSourceData, Long)
            Else
                lngReturnData = -1
            End If
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            lngReturnData = CType(objSourceData, Long)          'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            lngReturnData = CType(objSourceData, Long)          'Shouldn't happen.  Expecting long
        End If
        ' Holds -1, 0 or the converted number, and is wrapped into a Long? that always has a
        ' value.
        Return lngReturnData

    End Function

    ''' <summary>
    ''' Text conversion for NestPartRotation_. It uses the same steps as the LabelInfo members, so a
    ''' numeric rotation such as 90 is returned as "90".
    ''' </summary>
    Public Function NestPartRotation_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' Only reached when the String conversion threw. An unlisted type keeps the empty string.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Numeric conversion for FillerQty_, with the same steps and fallbacks as MaterialID_. For
    ''' example, "7" gives 7, "x" gives -1 and no argument gives 0.
    ''' </summary>
    Public Function FillerQty_(Optional objSourceData As Object = Nothing) As Long?

        Dim lngReturnData As Long
        Try
            ' Decimal or numeric text is rounded here, so 2.5D gives 2 and "3.5" gives 4.
            lngReturnData = CType(objSourceData, Long)
            Return lngReturnData
        Catch ex As Exception
        End Try

        ' The type checks run only after a failed conversion, and the first exact match wins.
        If objSourceData Is Nothing Then
            lngReturnData = -1
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' IsNumeric separates text that could never convert (-1) from numeric text whose
            ' conversion failed, which is tried again on the next line.
            If IsNumeric(objSourceData) Then
                lngReturnData = CType(objSourceData, Long)
            Else
                lngReturnData = -1
            End If
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            lngReturnData = CType(objSourceData, Long)          'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            lngReturnData = CType(objSourceData, Long)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            lngReturnData = CType(objSourceData, Long)          'Shouldn't happen.  Expecting long
        End If
        ' The plain Long becomes the Long? result, so HasValue is always True for callers.
        Return lngReturnData

    End Function

    ''' <summary>
    ''' Text conversion for OpenCartControlKey_, with the same behaviour as LabelInfo8_. A numeric
    ''' key such as 15 is returned as "15".
    ''' </summary>
    Public Function OpenCartControlKey_(Optional objSourceData As Object = Nothing) As String

        Dim strReturnData As String = ""
        Try
            strReturnData = CType(objSourceData, String)
            Return strReturnData
        Catch ex As Exception
        End Try

        ' Only reached after the conversion above threw. If no listed type matches, the empty
        ' string is returned.
        If objSourceData Is Nothing Then
            strReturnData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturnData = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturnData = CType(objSourceData, String)         'Shouldn't happen.  Expecting long
        End If
        Return strReturnData

    End Function

    ''' <summary>
    ''' Returns a Boolean? that always holds a value, because every path returns the plain Boolean.
    ''' Any value that cannot be read as a flag gives False.
    ''' </summary>
    Public Function Mirror_(Optional objSourceData As Object = Nothing) As Boolean?

        ' Starts at False, which is kept for an unlisted type whose conversion fails.
        Dim blnReturnData As Boolean
        Try
            ' Nothing gives False. Any non-zero number gives True and 0 gives False, so 2 and -1
            ' are both True. Text "True" or "False", and numeric text such as "0" or "5", also
            ' convert here.
            blnReturnData = CType(objSourceData, Boolean)
            Return blnReturnData
        Catch ex As Exception
        End Try

        ' Reached only after the conversion above threw. Types other than those listed, such as
        ' Decimal or Double, match no branch here and return the False default.
        If objSourceData Is Nothing Then
            blnReturnData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            blnReturnData = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Text that is neither a Boolean word nor a number, for example "yes", gives False.
            blnReturnData = False
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            blnReturnData = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            blnReturnData = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            blnReturnData = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            blnReturnData = CType(objSourceData, Boolean)          'Shouldn't happen.  Expecting long
        End If

        ' Holds the converted flag or False, and is wrapped into a Boolean? that always has a
        ' value.
        Return blnReturnData

    End Function

#End Region

End Class
