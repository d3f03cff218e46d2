' Holds the change tracking for a part record and a set of per-field converters that turn a
' loosely typed source value into the text or flag stored for that field. While InitialPopulation
' is True, SetDirtyIfPossible does nothing, so filling the record from its source raises no
' RecordModified event and leaves Dirty as it was. Once InitialPopulation is False, every call
' raises the event and then marks the record dirty. The underscore-suffixed functions take an
' optional Object, try a direct CStr (or CBool) conversion and return that result at once; only
' when the conversion throws do they fall to a type check, which leaves the empty string (or
' False) for anything it does not match. None of the converters read or change the record's state,
' so they can be called in any order, during or after population.
Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged


    ''' <summary>
    ''' Raised by SetDirtyIfPossible with the name of the changed property, only while
    ''' InitialPopulation is False, and before Dirty is set.
    ''' </summary>
    Public Event RecordModified As RecordModifiedEventHandler

    ''' <summary>
    ''' Gate for change tracking: set it True before loading the record and back to False
    ''' afterwards, otherwise every field assigned during loading raises RecordModified and leaves
    ''' the record marked dirty.
    ''' </summary>
    Public Property InitialPopulation As Boolean
        Get
            Return _InitialPopulation
        End Get
        Set(value As Boolean)
            _InitialPopulation = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True by SetDirtyIfPossible after a change made outside initial population; nothing in
    ''' this class sets it back, so it stays True until a caller assigns False.
    ''' </summary>
    Public Property Dirty As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property


    ''' <summary>
    ''' Takes the name of the property that changed and hands it unchanged to RecordModified
    ''' handlers, so whatever name the caller passes, empty or not, is what handlers receive.
    ''' </summary>
    Private Sub SetDirtyIfPossible(psPropertyName As String)
        If Me.InitialPopulation Then
            ' initial population is in process; don't raise dirty event
        Else
            ' initial population not happening; raise dirty event
            RaiseEvent RecordModified(psPropertyName)
            ' Dirty is assigned after the event, so a handler reading Dirty still sees the value
            ' from before this change, for example False on the first edit after loading.
            Me.Dirty = True
        End If
    End Sub


    ''' <summary>
    ''' Converts a raw source value into the part identifier text. CStr handles Nothing, strings,
    ''' Booleans and numbers without throwing, so for those the first Try returns directly; for
    ''' example an Int32 42 gives "42" and True gives "True".
    ''' </summary>
    Public Function PartGUID_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Any exception from CStr is caught and discarded here, so an unconvertible value yields a
        ' result instead of an error reaching the caller.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Reached only after CStr has thrown; an input matching none of these types keeps the
        ' empty string set at the start.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        ' The initial empty string is what callers get for a value that could not be converted, so
        ' it looks the same as an empty source field.
        Return sValue
    End Function


    ''' <summary>
    ''' Same conversion as PartGUID_, applied to the job identifier; the type check here also lists
    ''' the unsigned integer types, which CStr converts in the first Try as well, e.g. a UInt32 7
    ''' gives "7".
    ''' </summary>
    Public Function JobGUID_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' A failed conversion is swallowed so the function still returns a string.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Only runs when CStr threw; anything not listed keeps the empty string.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        ' Either the converted text or the empty string; never an exception.
        Return sValue
    End Function


    ''' <summary>
    ''' Returns the part name as text; a String input comes back from CStr unchanged, so leading or
    ''' trailing spaces are kept since nothing here trims them.
    ''' </summary>
    Public Function PartName_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Direct conversion first; success returns immediately and skips the checks below.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Fallback after a thrown conversion; an unmatched type leaves sValue empty.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Material text, converted the same way; a numeric material code such as an Int16 7 becomes
    ''' "7".
    ''' </summary>
    Public Function PartMaterial_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' A conversion error is swallowed and handled by the type check below.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Unmatched inputs leave the material empty.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Dimension values come back as text, not numbers; CStr formats a Decimal with the current
    ''' culture, so 12.5D can read "12,5" under a culture with a comma separator, and code parsing
    ''' it back needs the same culture.
    ''' </summary>
    Public Function XDim_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Success returns at once; a thrown conversion drops to the type check.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Anything CStr rejected and not listed here yields an empty dimension.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Second dimension, converted exactly like XDim_, including the culture-dependent formatting
    ''' of Decimal values.
    ''' </summary>
    Public Function YDim_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Returns the CStr result directly when the conversion succeeds.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' After a failed conversion, unmatched inputs give the empty string.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Third dimension, converted exactly like XDim_ and YDim_; an Int64 300 becomes "300".
    ''' </summary>
    Public Function ZDim_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Direct conversion; its failure is ignored and handled below.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Unmatched types leave ZDim_ returning an empty string.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Quantity returned as text rather than a number, e.g. an Int32 5 gives "5"; callers needing
    ''' arithmetic have to parse it.
    ''' </summary>
    Public Function Qty_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Success returns at once; a thrown conversion continues below.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Reached only when conversion threw; unmatched types keep the empty string.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Free description text; a String input passes through CStr unchanged and Nothing or an
    ''' unconvertible value gives no exception.
    ''' </summary>
    Public Function Description_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Conversion errors are swallowed so a bad value never interrupts loading.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Any type CStr rejected and not listed here yields an empty description.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Turns a source value into a panel-skip flag. CBool maps Nothing to False, a Boolean to
    ''' itself, a nonzero number to True and zero to False, and the strings "True" and "False" to
    ''' their values, each returned directly from the Try. Although the return type is Boolean?,
    ''' bValue is a plain Boolean, so callers always receive True or False and never Nothing.
    ''' </summary>
    Public Function IgnorePanel_(Optional objSourceData As Object = Nothing) As Boolean?
        Dim bValue As Boolean

        ' A string CBool cannot parse, such as "yes", throws here and continues to the type checks
        ' below.
        Try
            bValue = CBool(objSourceData)
            Return bValue
        Catch ex As Exception

        End Try
        ' After a failed CBool, a String input lands on the String branch and yields False, and
        ' any other unmatched type keeps bValue's default of False.
        If objSourceData Is Nothing Then
            bValue = False
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            bValue = CBool(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            bValue = False
        ElseIf objSourceData.GetType = GetType(Int16) Then
            bValue = CBool(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            bValue = CBool(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            bValue = CBool(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            bValue = CBool(objSourceData)
        Else
            'no code
        End If
        ' False is therefore the answer for every input that could not be read as a flag.
        Return bValue
    End Function


    ''' <summary>
    ''' Backside value as text, not a flag: a Boolean True becomes the string "True", so callers
    ''' comparing it see "True" or "False" rather than a Boolean.
    ''' </summary>
    Public Function Backside_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Returns the converted text directly when CStr succeeds.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' After a thrown conversion, unmatched types give the empty string.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' First label text field, converted like the other text fields; a number such as an Int32 12
    ''' becomes "12".
    ''' </summary>
    Public Function LabelInfo1_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' A conversion error is swallowed and handled by the checks below.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Unmatched inputs leave this label line empty.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Second label text field, converted the same way as LabelInfo1_.
    ''' </summary>
    Public Function LabelInfo2_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Success returns at once; failure falls through to the type check.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' An input CStr rejected and not listed here gives an empty label line.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


    ''' <summary>
    ''' Third label text field, converted the same way as the other two label fields.
    ''' </summary>
    Public Function LabelInfo3_(Optional objSourceData As Object = Nothing) As String
        Dim sValue As String = ""

        ' Direct conversion; a thrown exception is ignored.
        Try
            sValue = CStr(objSourceData)
            Return sValue
        Catch ex As Exception

        End Try
        ' Unmatched types leave the third label line empty.
        If objSourceData Is Nothing Then
            sValue = ""
        ElseIf objSourceData.GetType = GetType(Boolean) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(String) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Int64) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Long) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(Decimal) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt16) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt32) Then
            sValue = CStr(objSourceData)
        ElseIf objSourceData.GetType = GetType(UInt64) Then
            sValue = CStr(objSourceData)
        Else
            'no code
        End If
        Return sValue
    End Function


End Class
