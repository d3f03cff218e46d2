''' <summary>
''' Carries one variable's name, value, sort position and job GUID, plus a JobRecord reference, and
''' gives each new instance a braced GUID string in DynGUID. VerifyNullValues blanks the four string
''' properties that are Nothing. The functions ending in an underscore convert whatever argument
''' they get to the matching property's type and never read or write the instance. The copy
''' constructor and Copy move data between instances, and Copy leaves both GUID keys alone.
''' </summary>
Public Class DynVar
    Inherits clsReturnValueBase
    ''' <summary>
    ''' The initializer runs before either constructor body, so every new instance, copies included,
    ''' gets its own 38-character value: 36 characters from Guid.ToString's default format plus the
    ''' two braces.
    ''' </summary>
    Public Property DynGUID As String = "{" & Guid.NewGuid.ToString & "}"
    Public Property JobGUID As String
    Public Property DynVarName As String
    Public Property VarValue As String
    Public Property SortID As Long
    Public Overridable Property JobRecord As JobRecord

    ''' <summary>
    ''' SortID is a Long and cannot be Nothing, and JobRecord is not checked, so after this runs
    ''' JobRecord can still be Nothing.
    ''' </summary>
    Public Overrides Sub VerifyNullValues() ';#CONSTNULLSKIP
        If DynGUID Is Nothing Then DynGUID = ""         ';#FLDCONSTNULL
        If JobGUID Is Nothing Then JobGUID = ""         ';#FLDCONSTNULL
        If DynVarName Is Nothing Then DynVarName = ""   ';#FLDCONSTNULL
        If VarValue Is Nothing Then VarValue = ""       ';#FLDCONSTNULL
    End Sub

    ''' <summary>
    ''' Returns the argument converted to String by late binding, for example 42 gives "42" and True
    ''' gives "True"; the DynGUID property itself is neither read nor changed.
    ''' </summary>
    Public Function DynGUID_(Optional ByVal objSourceData As Object = Nothing) As String ';#MAKESINGLEVALUEFUNCS
        Dim rtnValue As String = ""
        ' A successful conversion returns at once. The type checks below run only when this
        ' conversion throws, and for a type none of them lists, the result stays the empty string.
        Try
            rtnValue = objSourceData
            Return rtnValue
        Catch ex As Exception
        End Try
        If (objSourceData Is Nothing) Then
            rtnValue = ""
        ElseIf (objSourceData.GetType() Is GetType(Boolean)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(String)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int16)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int32)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int64)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Long)) Then
            rtnValue = objSourceData
        End If
        Return rtnValue
    End Function

    ''' <summary>
    ''' Same conversion as DynGUID_, applied to the argument alone; JobGUID is not touched.
    ''' </summary>
    Public Function JobGUID_(Optional ByVal objSourceData As Object = Nothing) As String ';#MAKESINGLEVALUEFUNCS
        Dim rtnValue As String = ""
        Try
            rtnValue = objSourceData
            Return rtnValue
        Catch ex As Exception
        End Try
        If (objSourceData Is Nothing) Then
            rtnValue = ""
        ElseIf (objSourceData.GetType() Is GetType(Boolean)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(String)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int16)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int32)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int64)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Long)) Then
            rtnValue = objSourceData
        End If
        Return rtnValue
    End Function

    ''' <summary>
    ''' Same conversion as DynGUID_, applied to the argument alone; DynVarName is not touched.
    ''' </summary>
    Public Function DynVarName_(Optional ByVal objSourceData As Object = Nothing) As String ';#MAKESINGLEVALUEFUNCS
        Dim rtnValue As String = ""
        Try
            rtnValue = objSourceData
            Return rtnValue
        Catch ex As Exception
        End Try
        If (objSourceData Is Nothing) Then
            rtnValue = ""
        ElseIf (objSourceData.GetType() Is GetType(Boolean)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(String)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int16)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int32)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int64)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Long)) Then
            rtnValue = objSourceData
        End If
        Return rtnValue
    End Function

    ''' <summary>
    ''' Same pattern as DynGUID_, with Decimal added to the fallback type list; a Decimal already
    ''' converts to its text form in the Try.
    ''' </summary>
    Public Function VarValue_(Optional ByVal objSourceData As Object = Nothing) As String ';#MAKESINGLEVALUEFUNCS
        Dim rtnValue As String = ""
        Try
            rtnValue = objSourceData
            Return rtnValue
        Catch ex As Exception
        End Try
        If (objSourceData Is Nothing) Then
            rtnValue = ""
        ElseIf (objSourceData.GetType() Is GetType(Boolean)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(String)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int16)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int32)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int64)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Decimal)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Long)) Then
            rtnValue = objSourceData
        End If
        Return rtnValue
    End Function

    ''' <summary>
    ''' Converts the argument to Long by late binding. For example, "12" gives 12, "2.6" gives 3,
    ''' "2.5" gives 2 because halves round to even, and True gives -1.
    ''' </summary>
    Public Function SortID_(Optional ByVal objSourceData As Object = Nothing) As Long ';#MAKESINGLEVALUEFUNCS
        Dim rtnValue As Long = 0
        Try
            rtnValue = objSourceData
            Return rtnValue
        Catch ex As Exception
        End Try
        If (objSourceData Is Nothing) Then
            rtnValue = 0
        ElseIf (objSourceData.GetType() Is GetType(Boolean)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(String)) Then
            ' A string such as "abc" makes the Try conversion throw and reaches this branch, where
            ' IsNumeric fails and 0 is returned instead of an exception.
            If IsNumeric(objSourceData) Then
                rtnValue = objSourceData
            Else
                rtnValue = 0
            End If
        ElseIf (objSourceData.GetType() Is GetType(Int16)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int32)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Int64)) Then
            rtnValue = objSourceData
        ElseIf (objSourceData.GetType() Is GetType(Long)) Then
            rtnValue = objSourceData
        End If
        Return rtnValue
    End Function

    Public Sub New()
        '  Constructor Code
    End Sub
    ''' <summary>
    ''' Takes JobGUID and then the fields that Copy handles. DynGUID is not copied, so the new
    ''' instance keeps the fresh GUID from its initializer, and JobRecord stays Nothing.
    ''' </summary>
    Public Sub New(ByRef newDyn As DynVar) 'Copy constructor
        JobGUID = newDyn.JobGUID
        Copy(newDyn)
    End Sub
    ''' <summary>
    ''' Overwrites only the name, sort position and value. This instance's DynGUID and JobGUID stay
    ''' as they were, so it can take another instance's data without changing its keys.
    ''' </summary>
    Public Sub Copy(ByRef newDyn As DynVar) 'Copy settable data (not keys)

        DynVarName = newDyn.DynVarName
        SortID = newDyn.SortID
        VarValue = newDyn.VarValue
    End Sub
End Class
