''' <summary>
''' Three record classes each derive from clsReturnValueBase and carry the same dirty-tracking
''' block, where InitialPopulation starts True and blocks change marking until a caller clears it.
''' SysVarChangedEntry and TagVar have VerifyNullValues, which replaces Nothing with defaults so
''' callers can read their string and nullable fields without null checks. TagVar adds one converter
''' per column that turns a loosely typed source value, including DBNull, into the String or Long
''' its property holds. TagVar also has a constructor that clones another TagVar's content under a
''' freshly issued GUID.
''' </summary>
Public Class SysVarChangedEntry
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Property id As Long

    Public Property JobGUID As String

    Public Property Description As String

    Public Property Entry_Date_Time As System.Nullable(Of Date)

    Public Property Status As System.Nullable(Of Decimal)

    Public Property Color As String


    ''' <summary>
    ''' Each field still Nothing gets a default: empty text for the strings, 0 for Status, and Now
    ''' for Entry_Date_Time. An entry that was never stamped therefore gets the local time of this
    ''' call, not the time it was created. Fields already set are left as they are, and id needs
    ''' nothing because a Long can't be Nothing. Because of Shadows, a call made through a
    ''' clsReturnValueBase reference binds to the base type's member, not to this one.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If JobGUID Is Nothing Then JobGUID = ""
        If Description Is Nothing Then Description = ""
        If Entry_Date_Time Is Nothing Then Entry_Date_Time = Now
        If Status Is Nothing Then Status = 0
        If Color Is Nothing Then Color = ""
    End Sub


#Region "rcScriptLib_VB Duplicate Item Code Block.   Modified to accept a ByRef Threaded Data Class New Record when the BaseType is a clsThreadedDataSet"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    '///   User Code Begin =============================================================================================
    '///   User Code End   =============================================================================================

#Region "Record Modified SetDirty Code"
    ''' <summary>
    ''' SetDirtyIfPossible raises this with the name of the changed property, before Dirty is set.
    ''' </summary>
    Public Event RecordModified(ByVal psPropertyName As String)

    ''' <summary>
    ''' Starts True so that loading values doesn't count as an edit. While it stays True,
    ''' SetDirtyIfPossible neither raises RecordModified nor sets Dirty, so a loader must set it
    ''' False once population ends for tracking to start.
    ''' </summary>
    Public Property InitialPopulation() As Boolean = True

    Private _dirty As Boolean = False
    ''' <summary>
    ''' This is a plain flag backed by _dirty. Nothing in this class resets it, so whoever saves the
    ''' record has to clear it.
    ''' </summary>
    Public Property Dirty() As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: the event fires before Dirty becomes True. A RecordModified handler that
    ''' reads Dirty therefore sees the earlier value, for example False on the first edit after
    ''' population.
    ''' </summary>
    Private Sub SetDirtyIfPossible(psPropertyName As String)
        If InitialPopulation = True Then Exit Sub
        RaiseEvent RecordModified(psPropertyName)

        Dirty = True
    End Sub
#End Region
#End Region


End Class 'SysVarChangedEntry

''' <summary>
''' Has the same string columns as TagVarsTemp plus SortID and a PartRecord reference, with a
''' converter function for each column.
''' </summary>
Public Class TagVar
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Property TaggedVarGUID As String

    Public Property PartGUId As String

    Public Property VarName As String

    Public Property VarValue As String

    Public Property VarFormula As String

    ''' <summary>
    ''' A Long defaults to 0, so VerifyNullValues has nothing to do for it.
    ''' </summary>
    Public Property SortID As Long

#Region "rcScriptLib_VB Duplicate Item Code Block.   Modified to accept a ByRef Threaded Data Class New Record when the BaseType is a clsThreadedDataSet"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Neither Copy nor the cloning constructor sets this, so a clone starts without a part
    ''' reference.
    ''' </summary>
    Public Overridable Property PartRecord As PartRecord

    '///   User Code Begin =============================================================================================
    '///   User Code End   =============================================================================================

#Region "Record Modified SetDirty Code"
    Public Event RecordModified(ByVal psPropertyName As String)

    ''' <summary>
    ''' Only the string fields are filled; SortID and PartRecord are left untouched.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If TaggedVarGUID Is Nothing Then TaggedVarGUID = ""
        If PartGUId Is Nothing Then PartGUId = ""
        If VarName Is Nothing Then VarName = ""
        If VarValue Is Nothing Then VarValue = ""
        If VarFormula Is Nothing Then VarFormula = ""
    End Sub

    Public Property InitialPopulation() As Boolean = True

    Private _dirty As Boolean = False
    Public Property Dirty() As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule and order as in SysVarChangedEntry: nothing happens while
    ''' InitialPopulation is True, and the event fires before Dirty is set.
    ''' </summary>
    Private Sub SetDirtyIfPossible(psPropertyName As String)
        If InitialPopulation = True Then Exit Sub
        RaiseEvent RecordModified(psPropertyName)

        Dirty = True
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Converts a source value to text for TaggedVarGUID. CStr handles most inputs and returns at
    ''' once: Nothing gives "", True gives "True", and the Int32 42 gives "42".
    ''' </summary>
    Public Function TaggedVarGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sReturnValue As String = ""
        Try
            sReturnValue = CStr(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        ' Only reached when CStr threw, for example on DBNull.Value. Such a value matches none of
        ' the listed types, so the empty string set on the first line is returned.
        If objSourceData Is Nothing Then
            sReturnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Same conversion as TaggedVarGUID_, used for PartGUId: a DBNull column comes back as "" by
    ''' way of the fallback checks.
    ''' </summary>
    Public Function PartGUId_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sReturnValue As String = ""
        Try
            sReturnValue = CStr(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Then
            sReturnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Same conversion, used for VarName; Nothing and DBNull.Value both end as "".
    ''' </summary>
    Public Function VarName_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sReturnValue As String = ""
        Try
            sReturnValue = CStr(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Then
            sReturnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Same conversion, used for VarValue; numbers become their text form, so 7 gives "7".
    ''' </summary>
    Public Function VarValue_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sReturnValue As String = ""
        Try
            sReturnValue = CStr(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Then
            sReturnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Same conversion, used for VarFormula; a formula passed as a String comes back unchanged.
    ''' </summary>
    Public Function VarFormula_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim sReturnValue As String = ""
        Try
            sReturnValue = CStr(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        If objSourceData Is Nothing Then
            sReturnValue = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' DBNull.Value is caught first and gives 0, because CLng would throw on it. CLng then handles
    ''' numbers, Booleans and numeric text: "12" gives 12, True gives -1, and fractions round to
    ''' even, so 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Function SortID_(Optional ByVal objSourceData As Object = Nothing) As Long
        Dim sReturnValue As Long = 0
        If objSourceData Is DBNull.Value Then Return 0

        Try
            sReturnValue = CLng(objSourceData)
            Return sReturnValue
        Catch ex As Exception

        End Try

        ' Reached only when CLng threw. Text that isn't numeric, such as "abc", gives 0 here, and
        ' a type that matches no branch keeps the initial 0.
        If objSourceData Is Nothing Then
            sReturnValue = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                sReturnValue = objSourceData
            Else
                sReturnValue = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sReturnValue = objSourceData
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sReturnValue = objSourceData
        End If
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Leaves every field at its default, so the strings are Nothing until VerifyNullValues or a
    ''' loader fills them, and InitialPopulation is True.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Clones newRecord, but takes the key from bsGlobals.objCommonSettings.ReturnGUID rather than
    ''' from newRecord, so the clone gets its own TaggedVarGUID. PartGUId is not copied, so the new
    ''' record stays unattached until a caller sets it.
    ''' </summary>
    Public Sub New(ByRef newRecord As TagVar)
        '''Fill Up the initial GUID Id value.
        TaggedVarGUID = bsGlobals.objCommonSettings.ReturnGUID()


        Copy(newRecord)
    End Sub

    ''' <summary>
    ''' Overwrites VarValue, VarName, VarFormula and SortID from newRecord. This record keeps its
    ''' own TaggedVarGUID, PartGUId, PartRecord and dirty state. The properties are
    ''' auto-implemented, so copying neither raises RecordModified nor sets Dirty. A Nothing
    ''' newRecord raises NullReferenceException on the first read.
    ''' </summary>
    Public Sub Copy(ByRef newRecord As TagVar)
        VarValue = newRecord.VarValue
        VarName = newRecord.VarName
        VarFormula = newRecord.VarFormula

        SortID = newRecord.SortID
    End Sub

End Class

''' <summary>
''' Has the same string columns as TagVar but no SortID, PartRecord, converters or VerifyNullValues
''' of its own.
''' </summary>
Public Class TagVarsTemp
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Property TaggedVarGUID As String

    Public Property PartGUId As String

    Public Property VarName As String

    Public Property VarValue As String

    Public Property VarFormula As String


#Region "rcScriptLib_VB Duplicate Item Code Block.   Modified to accept a ByRef Threaded Data Class New Record when the BaseType is a clsThreadedDataSet"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    '///   User Code Begin =============================================================================================
    '///   User Code End   =============================================================================================

#Region "Record Modified SetDirty Code"
    Public Event RecordModified(ByVal psPropertyName As String)

    ''' <summary>
    ''' Starts True as in the other classes, so no change is marked until a caller sets it False.
    ''' </summary>
    Public Property InitialPopulation As Boolean = True


    Private _dirty As Boolean = False
    Public Property Dirty As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' Same guard as elsewhere: it exits while InitialPopulation is True, and otherwise raises
    ''' RecordModified before setting Dirty.
    ''' </summary>
    Private Sub SetDirtyIfPossible(psPropertyName As String)
        If InitialPopulation = True Then Exit Sub
        RaiseEvent RecordModified(psPropertyName)

        Dirty = True
    End Sub
#End Region
#End Region


End Class
