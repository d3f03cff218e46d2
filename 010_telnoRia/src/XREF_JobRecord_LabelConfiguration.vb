''' <summary>
''' Holds one link between a job record and a label configuration, identified by its own braced
''' GUID, with three optional output and activity flags. The properties store the values, while each
''' function with a trailing underscore converts a raw source value into the type of its matching
''' property, for example JobGUID = JobGUID_(value). Construction assigns a fresh PrimGUID and then
''' replaces missing strings and flags with defaults.
''' </summary>
Public Class XREF_JobRecord_LabelConfiguration
    Inherits clsReturnValueBase

    Private _PrimGUID As String
    Private _JobGUID As String
    Private _ConfigGUID As String
    ''' <summary>
    ''' Nullable so an unset flag can be told apart from an explicit False; VerifyNullValues sets
    ''' Active and OutputTNP to False, while OutputSaw stays Nothing after construction.
    ''' </summary>
    Private _Active As Nullable(Of Boolean)
    Private _OutputTNP As Nullable(Of Boolean)
    Private _OutputSaw As Nullable(Of Boolean)

    Public Property PrimGUID As String
        Get
            Return _PrimGUID
        End Get
        Set(value As String)
            _PrimGUID = value
        End Set
    End Property

    Public Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    Public Property ConfigGUID As String
        Get
            Return _ConfigGUID
        End Get
        Set(value As String)
            _ConfigGUID = value
        End Set
    End Property

    Public Property Active As Nullable(Of Boolean)
        Get
            Return _Active
        End Get
        Set(value As Nullable(Of Boolean))
            _Active = value
        End Set
    End Property

    Public Property OutputTNP As Nullable(Of Boolean)
        Get
            Return _OutputTNP
        End Get
        Set(value As Nullable(Of Boolean))
            _OutputTNP = value
        End Set
    End Property

    Public Property OutputSaw As Nullable(Of Boolean)
        Get
            Return _OutputSaw
        End Get
        Set(value As Nullable(Of Boolean))
            _OutputSaw = value
        End Set
    End Property

    ''' <summary>
    ''' Tries a direct Visual Basic conversion first and returns at once if it succeeds; only a
    ''' value that makes that conversion throw reaches the type checks below. A Nothing argument
    ''' converts to Nothing and is returned as is, while DBNull throws, falls through and comes back
    ''' as the text "0".
    ''' </summary>
    Public Function PrimGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim s As String = ""

        Try

            ' For example, an Int32 of 42 returns "42" and a Boolean True returns "True" here,
            ' without reaching the chain below.
            s = CType(objSourceData, String)

            Return s

        Catch ex As Exception

        End Try

        ' Uses Or rather than OrElse, so both tests are evaluated; IsDBNull returns False for
        ' Nothing, so evaluating it does not throw.
        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            s = "0"

        ElseIf objSourceData.GetType = GetType(Boolean) Then

            ' A value that failed the conversion in the Try fails it again in these branches, and
            ' the exception then leaves the method to the caller.
            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(String) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, String)
        End If

        Return s
    End Function
    ''' <summary>
    ''' Converts to Boolean the same way: the direct conversion handles Boolean, numbers (zero is
    ''' False, anything else True) and strings such as "True", "False" or numeric text like "1". The
    ''' result is built from a plain Boolean, so the returned Nullable always has a value and is
    ''' never Nothing; a Nothing argument converts to False.
    ''' </summary>
    Public Function Active_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)

        Dim s As Boolean = False

        Try

            s = CType(objSourceData, Boolean)

            Return s

        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            ' DBNull is the input that lands here; converting the text "0" yields False, so a
            ' database null becomes False rather than Nothing.
            s = CType("0", Boolean)


        ElseIf objSourceData.GetType = GetType(Boolean) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(String) Then

            ' A string such as "yes" fails here just as it did in the Try, so the exception
            ' escapes to the caller.
            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, Boolean)

        End If

        Return s
    End Function
    ''' <summary>
    ''' Same conversion rules as Active_, used for the OutputTNP flag: DBNull and Nothing both give
    ''' False.
    ''' </summary>
    Public Function OutputTNP_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)

        Dim s As Boolean = False

        Try

            s = CType(objSourceData, Boolean)

            Return s

        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            s = CType("0", Boolean)


        ElseIf objSourceData.GetType = GetType(Boolean) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(String) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, Boolean)

        End If

        Return s
    End Function
    ''' <summary>
    ''' Same conversion rules as Active_ for the OutputSaw flag, so the returned value always has a
    ''' value even though the OutputSaw property itself may be Nothing.
    ''' </summary>
    Public Function OutputSaw_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)

        Dim s As Boolean = False

        Try

            s = CType(objSourceData, Boolean)

            Return s

        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            s = CType("0", Boolean)


        ElseIf objSourceData.GetType = GetType(Boolean) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(String) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, Boolean)

        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, Boolean)

        End If

        Return s
    End Function
    ''' <summary>
    ''' Same rules as PrimGUID_: direct string conversion first, DBNull becomes "0", and Nothing is
    ''' returned as Nothing.
    ''' </summary>
    Public Function ConfigGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim s As String = ""

        Try

            s = CType(objSourceData, String)

            Return s

        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            s = "0"

        ElseIf objSourceData.GetType = GetType(Boolean) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(String) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, String)
        End If

        Return s
    End Function

    ''' <summary>
    ''' Same rules again for the job link; the "0" returned for DBNull differs from the empty string
    ''' that VerifyNullValues uses for a missing JobGUID.
    ''' </summary>
    Public Function JobGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim s As String = ""

        Try

            s = CType(objSourceData, String)

            Return s

        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Or (IsDBNull(objSourceData) = True) Then

            s = "0"

        ElseIf objSourceData.GetType = GetType(Boolean) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(String) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int16) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int32) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Int64) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Long) Then

            s = CType(objSourceData, String)

        ElseIf objSourceData.GetType = GetType(Decimal) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt16) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt32) Then

            s = CType(objSourceData, String)
        ElseIf objSourceData.GetType = GetType(UInt64) Then

            s = CType(objSourceData, String)
        End If

        Return s
    End Function

    ''' <summary>
    ''' PrimGUID is assigned before the null check, so each new instance gets its own key;
    ''' Guid.ToString gives the 36-character hyphenated form, so the stored value is 38 characters
    ''' with the braces.
    ''' </summary>
    Public Sub New()

        PrimGUID = "{" & System.Guid.NewGuid.ToString & "}"
        Call VerifyNullValues()

    End Sub

    ''' <summary>
    ''' Declared Shadows, so it hides any base-class member of the same name, and a call through a
    ''' clsReturnValueBase-typed reference does not run this version. It only replaces values that
    ''' are Nothing, so calling it again after the properties are set changes nothing.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()

        If JobGUID Is Nothing Then JobGUID = ""
        If ConfigGUID Is Nothing Then ConfigGUID = ""
        If Active Is Nothing Then Active = New Nullable(Of Boolean)(False)
        If OutputTNP Is Nothing Then OutputTNP = New Nullable(Of Boolean)(False)

    End Sub


End Class
