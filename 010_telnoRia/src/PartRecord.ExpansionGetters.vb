' Record-transform helpers on PartRecord that each turn one loosely typed Object argument into a
' String, a Nullable(Of Int64) or a Nullable(Of Boolean). Every function follows the same two
' steps. It first tries the Visual Basic CType conversion and returns at once if that succeeds.
' Only when the conversion throws does it discard the exception and fall through to a chain of
' runtime-type checks that picks a value or a default. None of them reads or writes members of the
' record, so they share no state and can be called in any order.
Imports System.ComponentModel

Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged
#Region "RECORD TRANSFORM ROUTINES"
#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Returns the argument as text. Any value Visual Basic can convert to String comes back from
    ''' the Try, e.g. True gives "True" and the Int32 42 gives "42"; the type chain below runs only
    ''' when that conversion throws.
    ''' </summary>
    Public Function LabelInfo4_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        ' Starts as the empty string, so an input whose conversion throws and whose type matches
        ' no branch below comes back empty.
        Dim strReturn As String = ""
        Try
            ' CType on an Object is the Visual Basic runtime conversion, not a plain cast: it
            ' formats numbers, Booleans and Chars as text and throws InvalidCastException for an
            ' object with no such conversion, such as an instance of an ordinary class.
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        ' The exception caught above is dropped without being logged or rethrown, so the caller
        ' learns of a failed conversion only through the returned value.
        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        ' For an unlisted type, such as an instance of a custom class, no branch matches and the
        ' empty string set at the start is returned.
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Same two-step rules as LabelInfo4_: a convertible value returns from the Try as its text,
    ''' and any other value yields the empty string.
    ''' </summary>
    Public Function CabVisOrCbware_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            ' A String argument comes back as the same text with its spaces and letter case kept;
            ' nothing in this function trims or normalises it.
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        ' The checks compare exact runtime types with Is, so a type that is not listed, such as
        ' Double or Byte, matches no branch even though it converts to text.
        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Gives the text form of the argument by the shared pattern; False, for example, comes back
    ''' from the Try as "False", not as "0" or the empty string.
    ''' </summary>
    Public Function ManualOrgin_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            ' Returning inside the Try means the chain below never runs for a value that converts,
            ' so editing those branches changes only the result for inputs whose conversion
            ' throws.
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Text transform with the same rules: the converted text on success, the empty string when the
    ''' conversion throws and no branch below matches.
    ''' </summary>
    Public Function Expansion3_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Gives the same text as Expansion3_ for the same input, since the two bodies are identical.
    ''' </summary>
    Public Function Expansion4_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            ' The Nothing test comes first so that GetType is never called on a null reference in
            ' the checks that follow.
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' A UInt64 at its maximum, 18446744073709551615, converts in the Try to that same digit
    ''' string; text has no range limit, unlike NumberOfVars_, where such a value overflows.
    ''' </summary>
    Public Function Expansion5_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Called with no argument, objSourceData is Nothing; the runtime string conversion turns
    ''' Nothing into Nothing rather than throwing, so callers should be ready for Nothing as well as
    ''' text.
    ''' </summary>
    Public Function Expansion6_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' A single Char such as "A"c converts in the Try to the one-character string "A"; Char has no
    ''' branch below and needs none.
    ''' </summary>
    Public Function Expansion7_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            ' Leaving through Return inside the Try skips the rest of the function; the Catch runs
            ' only if the conversion itself throws.
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' A Double converts in the Try even though Double has no branch below; the list of types
    ''' matters only for inputs whose conversion throws.
    ''' </summary>
    Public Function Expansion8_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' The Catch has an empty body, so whatever the conversion throws is discarded there and the
    ''' type checks decide the result.
    ''' </summary>
    Public Function Expansion9_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Same rules once more: the converted text on success, otherwise the empty string for any type
    ''' that has no branch below.
    ''' </summary>
    Public Function Expansion10_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        ' Returns either the text from a matched branch or the empty string; no path through this
        ' fallback chain returns Nothing.
        Return strReturn
    End Function
#End Region

#Region "NULLABLE INT64 TRANSFORM"
    ''' <summary>
    ''' Turns the argument into a whole number wrapped in Nullable(Of Int64). Every return wraps a
    ''' value, so HasValue is always True; -1 and 0 serve as defaults instead of a null, as traced
    ''' below.
    ''' </summary>
    Public Function NumberOfVars_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Int64) 'Object is variant data type
        ' Assigning Nothing to an Int64 stores 0, so an input whose conversion throws and whose
        ' type matches no branch returns 0, not -1.
        Dim lngReturn As Int64 = Nothing
        Try
            ' Nothing converts to 0 and returns here. A numeric string such as "17" gives 17 and
            ' True gives -1. Fractions round to the nearest whole number with halves going to the
            ' even one, e.g. the Decimal 2.5 gives 2 and 3.5 gives 4.
            lngReturn = CType(objSourceData, Int64)
            Return lngReturn
        Catch ex As Exception
        End Try

        ' Reached only when the conversion throws, for example for text that is not a number or
        ' for a value outside the Int64 range.
        If objSourceData Is Nothing Then
            lngReturn = -1 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(String) Then 'check for numeric
            ' For "abc" IsNumeric is False and the result is -1. A numeric string that overflows,
            ' such as "1E30", passes IsNumeric, throws again on this conversion, and that
            ' exception leaves the function.
            If IsNumeric(objSourceData) Then
                lngReturn = CType(objSourceData, Int64)
            Else
                lngReturn = -1
            End If
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            lngReturn = CType(objSourceData, Int64)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            ' A UInt64 above Int64.MaxValue, e.g. 9223372036854775808, overflowed in the Try and
            ' overflows again here, so the OverflowException reaches the caller; a Decimal outside
            ' the Int64 range does the same at the Decimal branch.
            lngReturn = CType(objSourceData, Int64)
        End If
        ' The value -1 can come from non-numeric text, from True or from a real -1, and 0 from
        ' Nothing, an unlisted type or a real 0; the caller receives only the number.
        Return New Nullable(Of Int64)(lngReturn)

    End Function
#End Region

#Region "STRING TRANSFORM"
    ''' <summary>
    ''' Same rules as the string transforms above: the Int32 3 gives "3", True gives "True", and an
    ''' object with no string conversion gives the empty string.
    ''' </summary>
    Public Function PartType_(Optional ByVal objSourceData As Object = Nothing) As String 'Object is variant data type
        Dim strReturn As String = ""
        Try
            strReturn = CType(objSourceData, String)
            Return strReturn
        Catch ex As Exception
        End Try

        If objSourceData Is Nothing Then
            strReturn = "" 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            strReturn = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            strReturn = CType(objSourceData, String)
        End If
        Return strReturn
    End Function
#End Region

#Region "BOOLEAN TRANSFORM"
    ''' <summary>
    ''' Returns the argument as a Boolean in a Nullable that holds a value on every path, so callers
    ''' never get a null from it.
    ''' </summary>
    Public Function IsAssembly_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        ' Assigning Nothing to a Boolean stores False, which becomes the result for any input
        ' whose conversion throws and whose type has no branch below.
        Dim blnOutVal As Boolean = Nothing
        Try
            ' Nothing converts to False and returns here. A string must read "True" or "False" in
            ' any letter case, or be numeric, where any value other than 0 gives True, e.g. "1"
            ' and "-2" both give True. Other text gets the False default in the String branch
            ' below.
            blnOutVal = CType(objSourceData, Boolean)
            Return New Nullable(Of Boolean)(blnOutVal)
        Catch ex As Exception
        End Try
        ' Only inputs whose conversion threw reach this chain; an instance of an ordinary class,
        ' for example, matches no branch and gets the False default.
        If objSourceData Is Nothing Then
            blnOutVal = False 'Convert DB Null value to default value
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            blnOutVal = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(String) Then
            blnOutVal = False
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            ' Whole numbers convert with 0 giving False and any other value True, e.g. Int16 -1
            ' and Int32 5 both give True.
            blnOutVal = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            blnOutVal = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            blnOutVal = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            blnOutVal = CType(objSourceData, Boolean)
        End If
        Return New Nullable(Of Boolean)(blnOutVal)
    End Function
#End Region
#End Region

End Class
