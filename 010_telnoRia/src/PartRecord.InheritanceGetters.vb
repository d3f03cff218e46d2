' Each public function takes one loosely typed value and converts it to the type of one PartRecord
' member: a Boolean? for most of them, a String for the text members, and a Date? for times_. The
' Boolean and String converters first call CBool or CStr directly and return at once if that
' works. Only when the conversion throws do they fall back to an If chain that tests the runtime
' type and picks a value or a default. times_ has no Try and goes straight to the type test, so
' its conversion errors reach the caller. The functions use only their parameter and keep no
' state, so they can be called in any order and any number of times.
Imports System.ComponentModel
Imports Infragistics.Win
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports rcGlobalExceptionHandler.clsGlobalExceptionHandler
Imports System.Security.Cryptography

Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region "Property Doctoring"

#Region "Conversion"

#Region "Output"
    ''' <summary>
    ''' Converts the argument with CBool and returns a Boolean? that always holds a value. For
    ''' example, 1 or "True" give True, while 0 or "0" give False. A string such as "yes" makes
    ''' CBool throw, and the String branch below then returns False. A Nothing argument does not
    ''' throw: CBool turns it into False, which the Try returns before the Nothing branch is tested.
    ''' </summary>
    Public Function UseSecKnow_(Optional objSourceData As Object = Nothing) As Boolean?
        ' returnValue is a plain Boolean, so the Boolean? result is never Nothing. Assigning Nothing to
        ' it below stores False.
        Dim returnValue As Boolean
        ' Any conversion failure is swallowed here, such as InvalidCastException from an
        ' unparseable string or from DBNull.Value, and the type test below then handles the value.
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        ' This chain is reached only when the conversion above threw. If the type is not listed
        ' here, returnValue keeps its default of False.
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Only a string that CBool could not parse as a Boolean or a number gets here, so
            ' every such string maps to False instead of raising.
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        ' DBNull.Value matches none of the type tests above, so a database null reaches this
        ' Return as False.
        Return returnValue
    End Function

    ''' <summary>
    ''' Works the same way as UseSecKnow_: CBool on success, otherwise the type test. Nothing,
    ''' unparseable strings and unlisted types such as DBNull all come out False.
    ''' </summary>
    Public Function UseSecPost_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        ' The early Return means the If chain runs only after an exception, so changing the
        ' fallback branches has no effect on inputs that CBool accepts.
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        ' Nothing is tested before any GetType call because GetType on a null reference would
        ' throw NullReferenceException.
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' For example, "abc" lands here and returns False, while "-1" never does, because
            ' CBool parses it as a number and returns True.
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same two-stage pattern. A Double such as 0.5 converts in the Try and returns True, because
    ''' CBool treats any nonzero number as True.
    ''' </summary>
    Public Function UseSecDOIT_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            ' Assigning Nothing to the plain Boolean stores False, so this branch gives the same
            ' answer as the String branch.
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' The body matches the other Boolean converters line for line, so the same input gives the
    ''' same result here as in each of them. A change to one does not carry over to the others.
    ''' </summary>
    Public Function InheritJobKnw_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            ' A Short, Integer or Long succeeds here with nonzero mapping to True. For example, 7
            ' returns True and 0 returns False without reaching the branches below.
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns Boolean? and converts with CBool like the other flag converters. A Long of 42
    ''' returns True and a Long of 0 returns False, both straight from the Try.
    ''' </summary>
    Public Function StartPointLong_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        ' Reached only when CBool threw, so in practice the input here is a string it could not
        ' parse or a type it rejects, such as DBNull.
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same conversion as the other Boolean functions. A caller that needs to tell "no value" apart
    ''' from False cannot do so from this result, because Nothing, DBNull and bad strings all come
    ''' back as False.
    ''' </summary>
    Public Function InheritLabelData_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            ' Boolean input passes through CBool unchanged, so True returns True.
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Converts with CStr, which formats numbers using the current culture. So 12.5D gives "12.5"
    ''' under a culture that uses a period as the decimal separator, and True gives "True". A
    ''' Nothing argument does not make CStr throw: it comes back as Nothing from the Try, not as the
    ''' empty string.
    ''' </summary>
    Public Function CNCFileNameComponent_(Optional objSourceData As Object = Nothing) As String
        ' returnValue starts as an empty string, so a type that CStr rejects and that is not listed below
        ' returns "".
        Dim returnValue As String = ""
        ' DBNull.Value is one input that CStr rejects. It falls through to the type test, matches
        ' none of the listed types and returns "".
        Try
            returnValue = CStr(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            returnValue = CStr(objSourceData)
        End If
        ' The result here is "" for DBNull and for any other type missing from the list above.
        Return returnValue
    End Function

    ''' <summary>
    ''' Same pattern as the other Boolean converters. For example, a Decimal of 0D converts in the
    ''' Try to False, and DBNull falls through to the default False.
    ''' </summary>
    Public Function InheritPrimDOIT_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Every string that reaches this point maps to False, whatever its content.
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Shares the conversion rules of InheritPrimDOIT_, so for any given input the two functions
    ''' give the same Boolean result.
    ''' </summary>
    Public Function InheritPrimKnow_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        ' GetType is safe to call below only because this first test has already handled a null
        ' reference.
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Behaves like the other Boolean converters: True for nonzero numbers and for strings CBool
    ''' reads as true, and False for everything else, including failures.
    ''' </summary>
    Public Function InheritPrimPost_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            ' The conversion is attempted once. The fallback path never retries CBool on a string.
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same two-stage conversion as the other Boolean functions, with an identical fallback list.
    ''' </summary>
    Public Function InheritSecDOIT_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' A string such as "on" makes CBool throw, lands here and returns False.
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Uses the same rules as InheritSecDOIT_. Numeric 1 gives True, and "False", Nothing or DBNull
    ''' give False.
    ''' </summary>
    Public Function InheritSecKnow_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same conversion as the other Boolean functions. The result is never Nothing, so callers that
    ''' store it in a nullable field always store True or False.
    ''' </summary>
    Public Function InheritSecPost_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            ' A string such as " true " is still read as True, because CBool accepts "True" and
            ' "False" in any case.
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Has no Try, so CDate is called only for the listed types. Any exception it raises, such as
    ''' one from a string that is not a recognisable date, reaches the caller. A Nothing argument
    ''' maps to the fixed date literal rather than to Nothing.
    ''' </summary>
    Public Function times_(Optional objSourceData As Object = Nothing) As Date?
        ' returnValue defaults to the zero Date, 1 January 0001. A type not listed below therefore
        ' returns that value rather than 1900, and the result is never Nothing.
        Dim returnValue As Date
        ' Nothing is handled first because the GetType calls in the later branches would throw on
        ' a null reference.
        If objSourceData Is Nothing Then
            returnValue = #1/1/1900#
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' CDate parses strings using the current culture, so the same text can give a
            ' different date or fail on a machine with different regional settings.
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CDate(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Date) Then
            ' A Date argument is returned with the same value.
            returnValue = CDate(objSourceData)
        End If
        ' DBNull and any other untested type fall through every branch and return the default Date
        ' described above.
        Return returnValue
    End Function

    ''' <summary>
    ''' Same conversion as the other Boolean functions. For example, a Short of 0 returns False from
    ''' the Try, and a string such as "done" throws there and then returns False from the String
    ''' branch.
    ''' </summary>
    Public Function ShapeDone_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim returnValue As Boolean
        Try
            returnValue = CBool(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = Nothing
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = False
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CBool(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same text conversion as CNCFileNameComponent_. A Long of 1234 gives "1234", and DBNull gives
    ''' "".
    ''' </summary>
    Public Function LabelInfo5_(Optional objSourceData As Object = Nothing) As String
        Dim returnValue As String = ""
        Try
            ' A String argument converts in the Try, which returns it without change, including
            ' the empty string.
            returnValue = CStr(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            returnValue = CStr(objSourceData)
        End If
        Return returnValue
    End Function


    ''' <summary>
    ''' Follows the LabelInfo5_ rules exactly. Nothing comes back as Nothing from CStr, and DBNull
    ''' comes back as "" from the fallback.
    ''' </summary>
    Public Function LabelInfo6_(Optional objSourceData As Object = Nothing) As String
        Dim returnValue As String = ""
        Try
            returnValue = CStr(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        ' Reached only after CStr threw, so this Nothing test does not catch a null argument.
        If objSourceData Is Nothing Then
            returnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            returnValue = CStr(objSourceData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Same conversion as the other LabelInfo functions. Callers that need a non-null string must
    ''' handle the Nothing that a null argument produces.
    ''' </summary>
    Public Function LabelInfo7_(Optional objSourceData As Object = Nothing) As String
        Dim returnValue As String = ""
        Try
            returnValue = CStr(objSourceData)
            Return returnValue
        Catch ex As Exception
        End Try
        If objSourceData Is Nothing Then
            returnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt32) Then
            returnValue = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(UInt64) Then
            returnValue = CStr(objSourceData)
        End If
        ' Only the DBNull and unlisted-type cases end here with the initial "".
        Return returnValue
    End Function

#End Region 'Output.

#End Region 'Conversion.

#End Region 'Property Doctoring.

End Class
