' Holds one multi-post template record: a braced GUID key, a job GUID, a name, a template file
' name and six Boolean flags, one of them Active. Values read from a database are passed one at a
' time through the functions ending in an underscore, which turn any object, DBNull included, into
' the String or Boolean their signature declares. The constructors can stamp a fresh key, can copy
' another record's fields through Copy, and always finish with VerifyNullValues, so JobGUID,
' TemplateFilename and Name are never Nothing once construction ends.
Imports System.ComponentModel 'This is required for INotifyPropertyChanged
Imports rcGlobalExceptionHandler

''' <summary>
''' Copy and VerifyNullValues are declared Overloads and Shadows, so a call made through a
''' clsReturnValueBase reference binds to the base class's members, not to the ones here.
''' </summary>
Public Class MultiPostTemplate
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged

#Region "Structure Members"
    ''' <summary>
    ''' Record key, set only by the constructors or by a caller; Copy never writes it, so two
    ''' records built from the same source never share a key unless a caller assigns one.
    ''' </summary>
    Private _PrimGUID As String
    Public Property PrimGUID() As String
        Get
            Return Me._PrimGUID
        End Get
        Set(ByVal value As String)
            Me._PrimGUID = value
        End Set
    End Property
    ''' <summary>
    ''' These are plain field-backed properties with no checks. Values loaded from a database reach
    ''' them through the conversion function of the same name, and those functions may return a
    ''' String even where the property is Boolean.
    ''' </summary>
    Private _JobSettings As Boolean
    Public Property JobSettings() As Boolean
        Get
            Return Me._JobSettings
        End Get
        Set(ByVal value As Boolean)
            Me._JobSettings = value
        End Set
    End Property
    Private _SystemSettings As Boolean
    Public Property SystemSettings() As Boolean
        Get
            Return Me._SystemSettings
        End Get
        Set(ByVal value As Boolean)
            Me._SystemSettings = value
        End Set
    End Property
    Private _MaterialSettings As Boolean
    Public Property MaterialSettings() As Boolean
        Get
            Return Me._MaterialSettings
        End Get
        Set(ByVal value As Boolean)
            Me._MaterialSettings = value
        End Set
    End Property
    Private _PostProcessor As Boolean
    Public Property PostProcessor() As Boolean
        Get
            Return Me._PostProcessor
        End Get
        Set(ByVal value As Boolean)
            Me._PostProcessor = value
        End Set
    End Property
    Private _NCVarFile As Boolean
    Public Property NCVarFile() As Boolean
        Get
            Return Me._NCVarFile
        End Get
        Set(ByVal value As Boolean)
            Me._NCVarFile = value
        End Set
    End Property
    Private _Name As String
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            Me._Name = value
        End Set
    End Property
    Private _TemplateFilename As String
    Public Property TemplateFilename() As String
        Get
            Return Me._TemplateFilename
        End Get
        Set(ByVal value As String)
            Me._TemplateFilename = value
        End Set
    End Property
    Private _JobGUID As String
    Public Property JobGUID() As String
        Get
            Return Me._JobGUID
        End Get
        Set(ByVal value As String)
            Me._JobGUID = value
        End Set
    End Property
    Private _Active As Boolean
    Public Property Active() As Boolean
        Get
            Return Me._Active
        End Get
        Set(ByVal value As Boolean)
            Me._Active = value
        End Set
    End Property
#End Region

#Region "Function Members"
    'Function To convert the incoming properties from database into the required properties
    Public Function PrimGUID_(Optional objSourceData As Object = Nothing) As String
        ' Starts as an empty string, which is what comes back when the conversion below fails and
        ' no branch matches.
        Dim ldataSouce As String = ""
        Try
            ' The implicit Object-to-String assignment does the real work. A String passes
            ' through, the Int32 42 becomes "42", True becomes "True", and Nothing stays Nothing,
            ' which the Return hands back unchanged.
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' This point is reached only when the assignment above throws, for example on DBNull or on
        ' an object with no String conversion. Neither matches a branch because no DBNull test
        ' exists here, so the initial "" is returned.
        If objSourceData Is Nothing Then
            ldataSouce = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function JobSettings_(Optional objSourceData As Object = Nothing) As Boolean
        ' The conversion runs in two steps, Object to String and then String to Boolean at the
        ' Return. Either step can fail inside the Try. The Int32 1 becomes "1" and then True, 0
        ' becomes False, and "True" or "False" parse directly.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' DBNull fails the String step and is set to "0" here, which the final Return turns into
        ' False. Nothing also ends as False. A string that is neither Boolean nor numeric, such as
        ' "yes", fails above, matches the String branch, and the final Return then throws to the
        ' caller because it sits outside the Try.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function SystemSettings_(Optional objSourceData As Object = Nothing) As Boolean
        ' Works the same way as JobSettings_. Nothing or DBNull gives False, numbers are true when
        ' nonzero, and an unparsable string throws from the final Return.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' The "0" stands in for DBNull so the Boolean conversion at the end yields False.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function MaterialSettings_(Optional objSourceData As Object = Nothing) As String
        ' Returns text, not a Boolean. True comes back as "True", the Int32 1 as "1", Nothing
        ' stays Nothing, and DBNull, which makes the assignment throw, becomes "0" through the
        ' branch below.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' Only inputs whose String conversion threw get here. DBNull maps to "0", and a type
        ' absent from the list keeps the initial "".
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function NCVarFile_(Optional objSourceData As Object = Nothing) As String
        ' Same text conversion as MaterialSettings_. DBNull gives "0", Nothing gives Nothing, and
        ' other listed types give their ToString text.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function PostProcessor_(Optional objSourceData As Object = Nothing) As String
        ' Same text conversion as MaterialSettings_. The caller receives "True" or "False" for
        ' Boolean input rather than a Boolean.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' DBNull becomes "0". A caller that assigns the result to the Boolean PostProcessor
        ' property relies on "0" converting to False.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function TemplateFilename_(Optional objSourceData As Object = Nothing) As String
        ' Same conversion as MaterialSettings_, except a DBNull file name becomes "", not "0".
        ' Nothing is returned as Nothing.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function Name_(Optional objSourceData As Object = Nothing) As String
        ' Same text conversion as MaterialSettings_, applied to the record's name.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' A DBNull name comes back as "0", not as an empty string. VerifyNullValues replaces only
        ' Nothing, so it leaves this "0" in place.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function JobGUID_(Optional objSourceData As Object = Nothing) As String
        ' Same text conversion as MaterialSettings_. A Guid object has no String conversion, so it
        ' falls through the branches and returns "".
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        ' A DBNull job GUID becomes "0", which is not a braced GUID.
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To convert the incoming properties from database into the required properties
    Public Function Active_(Optional objSourceData As Object = Nothing) As String
        ' Returns the flag as text: True becomes "True" and DBNull becomes "0". Nothing is
        ' converted to Boolean here, so that conversion is left to whoever assigns the result.
        Dim ldataSouce As String = ""
        Try
            ldataSouce = objSourceData
            Return ldataSouce
        Catch ex As Exception
            'Do Nothing: error trying to convert to type
        End Try
        If objSourceData Is Nothing Or IsDBNull(objSourceData) Then
            ldataSouce = "0"
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(String) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Int64) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Long) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            ldataSouce = objSourceData
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            ldataSouce = objSourceData
        End If
        Return ldataSouce
    End Function
    'Function To Verify the data of the incoming data is correct and not null value is returned
    Public Shadows Sub VerifyNullValues()
        ' Checks only three String properties. PrimGUID is left alone, so it stays Nothing when a
        ' constructor is told not to generate it. Values that are already empty strings or "0" are
        ' kept as they are.
        If JobGUID Is Nothing Then JobGUID = ""
        If TemplateFilename Is Nothing Then TemplateFilename = ""
        If Name Is Nothing Then Name = ""
    End Sub
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Generates the key before normalizing, so a default record has a key plus "" for JobGUID,
    ''' TemplateFilename and Name, and False for every flag.
    ''' </summary>
    Public Sub New()
        'Create new GUID for primGUID
        Me.PrimGUID = "{" + System.Guid.NewGuid().ToString + "}"
        VerifyNullValues()
    End Sub
    ''' <summary>
    ''' With False, PrimGUID stays Nothing until a caller assigns it, while the text fields still
    ''' become "".
    ''' </summary>
    Public Sub New(ByVal generateGUID As Boolean)
        If generateGUID Then
            'Create new GUID for primGUID
            Me.PrimGUID = "{" + System.Guid.NewGuid().ToString + "}"
        End If
        VerifyNullValues()
    End Sub
    ''' <summary>
    ''' Copy skips PrimGUID, so the new record either gets a fresh key (the default) or, with False,
    ''' none at all, never the source's key. newRecord must not be Nothing, or Copy throws on its
    ''' first read.
    ''' </summary>
    Public Sub New(ByRef newRecord As MultiPostTemplate, Optional ByVal generateGUID As Boolean = True)
        If generateGUID Then
            'Create new GUID for primGUID
            Me.PrimGUID = "{" + System.Guid.NewGuid().ToString + "}"
        End If
        Me.Copy(newRecord)
        ' Runs after Copy, so Nothing text fields taken from the source become empty strings.
        VerifyNullValues()
    End Sub
#End Region

#Region "Property Changed"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Record Copy, Load and Save"
    ''' <summary>
    ''' Assigns every property except PrimGUID, nine in all, reading straight from the source's
    ''' fields without conversion. A Nothing string on the source is copied as Nothing, which is why
    ''' the copying constructor calls VerifyNullValues afterwards. Overloads places this signature
    ''' beside any Copy in clsReturnValueBase.
    ''' </summary>
    Public Overloads Sub Copy(ByRef newRecord As MultiPostTemplate)
        Me.JobSettings = newRecord.JobSettings
        Me.SystemSettings = newRecord.SystemSettings
        Me.MaterialSettings = newRecord.MaterialSettings
        Me.PostProcessor = newRecord.PostProcessor
        Me.NCVarFile = newRecord.NCVarFile
        Me.TemplateFilename = newRecord.TemplateFilename
        Me.JobGUID = newRecord.JobGUID
        Me.Active = newRecord.Active
        Me.Name = newRecord.Name
    End Sub

#End Region

End Class
