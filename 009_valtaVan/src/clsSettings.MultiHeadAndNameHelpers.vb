Imports System.IO
Imports System.Reflection
Imports rcGlobalExceptionHandler
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports Microsoft.Win32
Imports valtaVan.ZALRELIO_Shared_Datatypes
Imports valtaVan.clsGlobalEnums

Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    Public Property MultiPostActive As Boolean
        Get
            ' Only "1" reads as True. An empty, Nothing or any other stored text reads as False.
            Select Case _MultiPostActive
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                _MultiPostActive = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "1")
            Else
                _MultiPostActive = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "0")
            End If
            ' This is the only setter here that raises PropertyChanged. Bindings on the other
            ' options are not told of changes.
            NotifyPropertyChanged("MultiPostActive")
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this out of XML serialization. The value still goes to the registry on every
    ''' Set.
    ''' </summary>
    <XmlIgnore()> _
    Public Property JobRunFlags As String
        Get
            Return _JobRunFlags
        End Get
        Set(ByVal value As String)
            _JobRunFlags = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunFlags", value)
        End Set
    End Property

    Public Property ScheduleFileOutput As Integer
        Get
            ' The backing field is a String, so this getter and the setter rely on implicit
            ' conversion to and from Integer.
            Return _ScheduleFileOutput
        End Get
        Set(ByVal value As Integer)
            _ScheduleFileOutput = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileOutput", value)
        End Set
    End Property

    Public Property AcadRestartBegin As Boolean
        Get
            Dim sWhichWay As String
            sWhichWay = _AcadRestartBegin
            Select Case sWhichWay
                Case "1"
                    Return True
                ' In Visual Basic a Nothing string compares equal to "", so an unassigned field
                ' also takes this branch. The field itself stays empty, so every read while it is
                ' unset writes "0" again.
                Case ""
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0")
                    Return False
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _AcadRestartBegin = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "1")
            Else
                _AcadRestartBegin = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0")
            End If
        End Set
    End Property

    Public Property TreeviewDemandLoad As Boolean
        Get
            Dim sWhichWay As String
            sWhichWay = _TreeViewDemandLoad
            Select Case sWhichWay
                Case "1"
                    Return True
                ' Same rule as AcadRestartBegin. An empty or Nothing field writes the "0" default
                ' on each read and returns False.
                Case ""
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeviewDemandLoad", "0")
                    Return False
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _TreeViewDemandLoad = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeviewDemandLoad", "1")
            Else
                _TreeViewDemandLoad = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeviewDemandLoad", "0")
            End If
        End Set
    End Property

    Public Property ScheduleFileRelativePath As Integer
        Get
            ' The backing field is a String, so the Integer value is converted implicitly both
            ' ways.
            Return _ScheduleFileRelativePath
        End Get
        Set(ByVal value As Integer)
            _ScheduleFileRelativePath = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileRelativePath", value)
        End Set
    End Property

    Public Property UsePrevCSVImportLocation As Boolean
        Get
            Dim sWhichWay As String
            sWhichWay = _UsePrevCSVImportLocation
            Select Case sWhichWay
                Case "1"
                    Return True
                ' Same rule as AcadRestartBegin. An empty or Nothing field writes the "0" default
                ' on each read and returns False.
                Case ""
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "0")
                    Return False
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _UsePrevCSVImportLocation = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "1")
            Else
                _UsePrevCSVImportLocation = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "0")
            End If
        End Set
    End Property

    Public Property PrevCSVImportFolder As String
        Get
            ' This is reread on every Get. The "" default applies only when the value name is
            ' missing. If the key itself is missing, GetValue returns Nothing.
            _PrevCSVImportFolder = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", "")
            Return _PrevCSVImportFolder
        End Get
        Set(ByVal Value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", Value)
            _PrevCSVImportFolder = Value
        End Set
    End Property

    'Multi-head data from RC

    ''' <summary>
    ''' Determines if the multihead feature is employed by the configuration of multiple tools or not
    ''' there can be one or more actual spindles.
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsMultiHead As Boolean
        Get
            ' Read fresh each time. A missing value gives "0", and a missing key gives Nothing.
            ' Both fall to False.
            _IsMultiHead = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "0")
            Select Case _IsMultiHead

                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "0")
            End If
        End Set
    End Property

    Public Property MultiHeadSpindleCount As Integer
        Get
            _MultiHeadSpindleCount = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 9999)
            ' 9999 is the "not stored" sentinel. The count is seeded to 2 and written back. A
            ' stored 9999 is replaced the same way. If the whole key is absent, GetValue returns
            ' Nothing, which converts to 0 and is returned without seeding.
            If _MultiHeadSpindleCount = 9999 Then
                _MultiHeadSpindleCount = 2
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 2)
                Return _MultiHeadSpindleCount
            Else
                Return _MultiHeadSpindleCount
            End If
        End Get
        Set(ByVal Value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", Value)
            _MultiHeadSpindleCount = Value
        End Set
    End Property

    Public Property MultiHeadMinimumGap As Decimal
        Get
            _MultiHeadMinimumGap = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 9999)
            ' Same sentinel rule as the spindle count. The seeded default here is 9.
            If _MultiHeadMinimumGap = 9999 Then
                _MultiHeadMinimumGap = 9
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 9)
                Return _MultiHeadMinimumGap
            Else
                Return _MultiHeadMinimumGap
            End If
        End Get
        Set(ByVal Value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", Value)
            _MultiHeadMinimumGap = Value
        End Set
    End Property

    Public Property MultiHeadMaximumGap As Decimal
        Get
            _MultiHeadMaximumGap = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 9999)
            ' The seeded default is also 9, so a fresh registry has equal minimum and maximum
            ' gaps.
            If _MultiHeadMaximumGap = 9999 Then
                _MultiHeadMaximumGap = 9
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 9)
                Return _MultiHeadMaximumGap
            Else
                Return _MultiHeadMaximumGap
            End If
        End Get
        Set(ByVal Value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", Value)
            _MultiHeadMaximumGap = Value
        End Set
    End Property

    Public Property BeforeAcadRestartPause As Integer
        Get
            ' 99 is replaced by 8 and persisted, so callers never see 99.
            If _BeforeAcadRestartPause = 99 Then  ' this means it was reset on application startup.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", 8)
                _BeforeAcadRestartPause = 8
            End If
            Return _BeforeAcadRestartPause
        End Get
        Set(ByVal Value As Integer) 'Can only be set with an integer from 0 to 8 because of form combobox
            _BeforeAcadRestartPause = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", Value)
        End Set
    End Property

    Public ReadOnly Property WasAnAdminOnlyInstall As Boolean
        Get
            Dim storedValue As String
            ' The Integer default 0 is compared as the string "0". A missing key yields Nothing,
            ' which falls to Case Else. Only "1" means True.
            storedValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WasAnAdminOnlyInstall", 0)

            Select Case storedValue
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Used to determine if the user is an admin user or not.
    ''' </summary>
    ''' <value>0=no, 1=yes</value>
    ''' <returns></returns>
    ''' <remarks>Default is false over all other settings.</remarks>
    Public Property CurrentUserWasSetAsAdmin As Boolean
        Get
            Dim storedValue As String
            ' Same reading rule as WasAnAdminOnlyInstall. Only a stored "1" returns True.
            storedValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentUserWasSetAsAdmin", 0)

            Select Case storedValue
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentUserWasSetAsAdmin", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentUserWasSetAsAdmin", "0")
            End If
        End Set
    End Property


    Public Function CheckIfFeatureIsAvailable(ByVal psFeatureNumber As Int64) As Boolean
        'Check to see if we can access a feature or not
        '
        Dim bUserCanUseFeature As Boolean = False
        ' True only when DeveloperAccessCode contains this number.
        If Me.DeveloperAccessCode.Contains(psFeatureNumber) = True Then
            bUserCanUseFeature = True
        End If
        '
        Return bUserCanUseFeature
    End Function

    ''' <summary>
    ''' The caller must pass an open key. Each subkey is opened read-only, recursed into, then
    ''' closed. Output goes to the console only.
    ''' </summary>
    Public Sub PrintKeys(ByVal rkey As RegistryKey)
        Dim subkey As RegistryKey
        Dim subkeyname As String
        Dim i As Integer
        Dim keyvalues() As String
        '
        Const ValueAndTypeFmt As String = _
                        ControlChars.Tab _
                            & "{0} = {1}"
        '
        Dim subkeynames() As String
        subkeynames = rkey.GetSubKeyNames()
        '
        ' Display the names of all subkeys of the 
        ' current key.
        Console.WriteLine(vbCrLf _
            & "Subkeys of " _
            & rkey.Name)
        Console.WriteLine("-----------------------------------------------")

        ' Display the names of all keys of the 
        ' current key.
        If rkey.ValueCount > 0 Then
            keyvalues = rkey.GetValueNames()
            ' ToString is called on every value. Binary and multi-string values print their type
            ' name, not their contents.
            For i = 0 To rkey.ValueCount - 1
                Console.WriteLine(ValueAndTypeFmt, _
                                keyvalues(i), _
                                rkey.GetValue(keyvalues(i)).ToString())
            Next
        End If

        ' Recursively display the name and 
        ' values of each subkey.
        For Each subkeyname In subkeynames
            subkey = rkey.OpenSubKey(subkeyname)
            PrintKeys(subkey)
            subkey.Close()
        Next subkeyname
        '
    End Sub
    'Description:    Remove leading and trailing spaces, CrLfs and  carriage returns
    '                and convert to upper case if requested.
    'Parameters:     psString - item to trim
    '                psUCase - if boolean is true, convert the string to all uppercase
    Public Function AllTrim(ByVal psString As String, ByRef psUCase As Boolean) As String
        ' LTrim and RTrim remove only spaces, so tabs and line breaks stay. Empty or Nothing input
        ' returns Nothing because AllTrim is never assigned.
        If Len(psString) > 0 Then
            'RTrim  Function: Returns a string without trailing spaces.
            'LTrim  Function: Returns a string without leading spaces.
            'UCase Function: Returns a string that has been converted to uppercase.
            If psUCase = True Then
                AllTrim = UCase(RTrim(LTrim(psString)))
            Else
                AllTrim = RTrim(LTrim(psString))
            End If
        End If
    End Function
    'Description:    Ensure that there are always four digits to the right of the decimal
    'Parameters:     psDim - The number to be padded to the four points
    Public Function GetPaddedDim(ByVal psDim As String) As String
        Try
            Dim nPosPeriod As Integer
            Dim sBeforeDec, sAfterDec As String

            sBeforeDec = ""
            sAfterDec = ""
            Dim outValue As Double
            ' Numeric input is rounded to four decimals with a leading zero and no group
            ' separators. For example, "12.5" gives "12.5000" and "1.23456" gives "1.2346".
            ' Parsing and formatting follow the current culture.
            If Double.TryParse(psDim, outValue) Then
                psDim = FormatNumber(outValue, 4, TriState.True, TriState.False, TriState.False)
            Else
                ' Non-numeric text is padded or cut, never rounded. For example, "X.123456" gives
                ' "X.1234" and "X" gives "X.0000".
                nPosPeriod = psDim.IndexOf(".")
                If nPosPeriod >= 0 Then 'It has a decimal    
                    sBeforeDec = psDim.Substring(0, nPosPeriod)
                    sAfterDec = psDim.Substring(nPosPeriod + 1) 'Just the numbers after the decimal
                Else 'No decimal point
                    sBeforeDec = psDim
                End If
                '
                If sAfterDec.Length = 0 Then
                    sAfterDec = "0000"
                ElseIf sAfterDec.Length < 4 Then
                    Do Until sAfterDec.Length = 4
                        sAfterDec = sAfterDec + "0"
                    Loop
                ElseIf sAfterDec.Length > 4 Then
                    sAfterDec = sAfterDec.Substring(0, 4)
                End If
                '
                psDim = sBeforeDec + "." + sAfterDec
            End If
            Return psDim
        Catch Excep As Exception
            ' After a reported error the function returns Nothing.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(Excep, , MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
    ''' <summary>
    ''' This function is used to create a folder path, either a full path, or a single folder only.
    ''' </summary>
    ''' <param name="psPath">A full path of folders to be created</param>
    ''' <returns>True=created sucessfully and it's existent, False=something went wrong, or just a single folder (not a path) is being attempted.</returns>
    ''' <remarks></remarks>
    Public Function CreateFolder(ByVal psPath As String) As Boolean
        Dim nCounter As Short
        Dim sBuildPath As String = ""
        Dim bJustAFolder As Boolean = False
        CreateFolder = False

        If My.Computer.FileSystem.DirectoryExists(psPath) Then
            Return True
        End If

        ' Each backslash ends a prefix that is created if missing. For "C:\A\B" this creates
        ' "C:\A\", and B is created after the loop.
        For nCounter = 1 To Len(psPath)

            sBuildPath = sBuildPath & Mid(psPath, nCounter, 1)
            If Mid(psPath, nCounter, 1) = "\" Then
                If Not My.Computer.FileSystem.DirectoryExists(sBuildPath) Then
                    My.Computer.FileSystem.CreateDirectory(sBuildPath)
                End If
            ElseIf Mid(psPath, nCounter, 1) = "." Then
                bJustAFolder = True
            End If
        Next

        ' Every path that does not throw returns True, including the dot case. CreateDirectory
        ' errors propagate to the caller.
        If Not bJustAFolder Then
            If My.Computer.FileSystem.DirectoryExists(psPath) Then
                Return True
            Else
                My.Computer.FileSystem.CreateDirectory(psPath)
                Return True
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Files are deleted in every nested folder, but the folders themselves remain. The first
    ''' failure stops the walk and is reported.
    ''' </summary>
    Public Sub DeleteFilesFromFolder(ByVal Folder As String)
        Try
            If IO.Directory.Exists(Folder) Then
                For Each _file As String In IO.Directory.GetFiles(Folder)
                    IO.File.Delete(_file)
                Next

                For Each _folder As String In IO.Directory.GetDirectories(Folder)
                    DeleteFilesFromFolder(_folder)
                Next

            End If
        Catch Excep As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(Excep, , MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name))
        End Try
    End Sub
    Public Sub WalkRegistryBranch()
        ' Get the names of all the user's subkeys.
        '
        Dim rkLMwalk As RegistryKey
        '
        rkLMwalk = Registry.CurrentUser.OpenSubKey("SOFTWARE\BRAVINOR.COM\Applications\Router-CIM")
        If rkLMwalk IsNot Nothing Then
            PrintKeys(rkLMwalk)

            rkLMwalk.Close()
        End If
    End Sub
    Public Function ReturnGUID() As String
        'This function returns a 38 character GUID string
        Return "{" + Guid.NewGuid.ToString + "}"
    End Function
    ''' <summary>
    ''' Nothing and DBNull are replaced by psDefaultValue when given, otherwise by "", 0 or
    ''' Date.MinValue for the implied type. VarType also reports Object for other class instances,
    ''' so those are replaced too.
    ''' </summary>
    Public Function CheckNull(ByVal psVariant As Object, ByVal psImpliedType As nVarType, Optional ByRef psDefaultValue As Object = Nothing) As Object
        Dim nReturnValue As Object
        '
        Select Case VarType(psVariant)
            Case VariantType.Object, VariantType.Empty, VariantType.Null

                Select Case psImpliedType
                    Case nVarType.vrstring
                        If IsNothing(psDefaultValue) Then
                            nReturnValue = ""
                        Else
                            nReturnValue = psDefaultValue
                        End If
                    Case nVarType.vrInteger
                        If IsNothing(psDefaultValue) Then
                            nReturnValue = 0
                        Else
                            nReturnValue = psDefaultValue
                        End If
                    Case nVarType.vrDate
                        If IsNothing(psDefaultValue) Then
                            nReturnValue = Date.MinValue
                        Else
                            nReturnValue = psDefaultValue
                        End If
                    Case Else  'nVarType.vrEmpty
                        If IsNothing(psDefaultValue) Then
                            nReturnValue = ""
                        Else
                            nReturnValue = psDefaultValue
                        End If
                End Select
            Case Else
                nReturnValue = psVariant
        End Select
        Return nReturnValue
    End Function
    ''' <summary>
    ''' This function returns the given value as a boolean, or False when it is null or not a boolean.
    ''' </summary>
    ''' <param name="psVariable">The value to be checked</param>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Function CheckBooleanNull(ByVal psVariable As Object) As Boolean
        ' Nothing, DBNull and non-Boolean values such as "True" or 1 all give False. Or evaluates
        ' both sides.
        If (IsDBNull(psVariable)) Or Not TypeOf (psVariable) Is Boolean Then
            CheckBooleanNull = False
        Else
            CheckBooleanNull = CBool(psVariable)
        End If
    End Function
    'Description: This function takes 4 or 5 of the last characters
    '             of a drawing name to determine the exension
    Public Function GetPartType(ByVal psString As String) As String
        Dim nLen As Integer
        '
        nLen = Len(psString)
        '
        Try
            ' Mid throws when its start falls below 1, so any name shorter than five characters
            ' ends in the Catch and returns "". The longest extension is tested first. For
            ' "PART.DWG" (length 8) the dot is at 5 = nLen-3, so this returns "DWG".
            If Mid(psString, nLen - 4, 1) = "." Then
                Return UCase(Mid(psString, nLen - 3, 4))
            ElseIf Mid(psString, nLen - 3, 1) = "." Then
                Return UCase(Mid(psString, nLen - 2, 3))
            ElseIf Mid(psString, nLen - 2, 1) = "." Then
                Return UCase(Mid(psString, nLen - 1, 2))
            ElseIf Mid(psString, nLen - 1, 1) = "." Then
                Return UCase(Mid(psString, nLen, 1))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
        '
    End Function
    'Description:    Check the file time of the drawing against the file time
    '                of either a marker, to see if the marker was done recently to the drawing
    'Parameters:     psDrawing - The source drawing
    '                psShapeDoneFile - The path to the shape done file, the source drawing
    '                                  will ultimately be renamed to
    Public Function CheckShapeDoneStatus(ByVal psDrawing As String, ByRef psShapeDoneFile As String) As Int16
        Dim bUsingTime As Boolean = False
        Dim nReturn As Int16
        Dim dtShapeDoneFile, dtDrawing As DateTime


        ' Return codes: 0 when no marker file exists (checked first), 2 when the marker exists but
        ' the drawing does not, otherwise 1 or 0 from the time comparison.
        If My.Computer.FileSystem.FileExists(psShapeDoneFile) Then
            dtShapeDoneFile = My.Computer.FileSystem.GetFileInfo(psShapeDoneFile).LastWriteTime
        Else  'Drawing has never been marked, return 0 status
            nReturn = 0
            bUsingTime = True
        End If

        If Not bUsingTime Then
            If My.Computer.FileSystem.FileExists(psDrawing) Then
                dtDrawing = My.Computer.FileSystem.GetFileInfo(psDrawing).LastWriteTime
            Else 'File is not there, return 2
                nReturn = 2
                bUsingTime = True
            End If
        End If

        'Drawing was modified after last marking
        'This means the drawing was modified and reimported
        'back into the the part bank.
        If Not bUsingTime Then
            ' The code returns 1 only when the drawing's write time is earlier than the marker's.
            ' For example, a drawing at 10:00 and a marker at 10:05 gives 1. A drawing written at
            ' the same time as the marker, or later, gives 0.
            If dtDrawing < dtShapeDoneFile Then
                nReturn = 1
            Else
                nReturn = 0
            End If
        End If
        Return nReturn
    End Function

    Public Function ConvertBoolean(ByVal psBoolVal As Boolean) As String
        ' This matches the "1"/"0" text that the option setters write to the registry.
        If psBoolVal = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' THe user must export the csv with the fields set to be what the shape naming convention says.
    ''' This is because the csv's literal name would be something like job name
    ''' </summary>
    ''' <param name="psJobName"></param>
    ''' <param name="psMatName"></param>
    ''' <param name="psMatAttrib"></param>
    ''' <param name="psLabel1"></param>
    ''' <param name="psLabel2"></param>
    ''' <param name="psKey"></param>
    ''' <returns></returns>
    ''' <remarks>THe user must export the csv with the fields set to be what the shape naming convention says.
    ''' This is because the csv's literal name would be something like job name
    ''' 1= job #
    ''' 2= matname
    ''' 3= mat attribute
    ''' 4= label 1
    ''' 5= label 2
    ''' 6= none</remarks>
    Public Function GenCNCSheetName(ByVal psJobName As String, ByVal psMatName As String, ByVal psMatAttrib As String, ByVal psLabel1 As String, ByVal psLabel2 As String, ByVal psKey As Integer) As String

        Dim sCNCSheetName As String
        Dim nSect1 As Short
        Dim nSect2 As Short
        Dim nSect3 As Short
        Dim nSect4 As Short
        Dim nSect5 As Short

        sCNCSheetName = ""


        ' psKey is read as text one digit at a time, so it needs at least five digits. A shorter
        ' key leaves an empty digit string that Int cannot convert. Digits past the fifth are
        ' ignored. For example, 12456 gives job name + material name + label 1 + label 2 with no
        ' separators. Digits 0, 6, 7, 8 and 9 add nothing.
        nSect1 = CInt(Int(Mid(psKey, 1, 1)))
        nSect2 = CInt(Int(Mid(psKey, 2, 1)))
        nSect3 = CInt(Int(Mid(psKey, 3, 1)))
        nSect4 = CInt(Int(Mid(psKey, 4, 1)))
        nSect5 = CInt(Int(Mid(psKey, 5, 1)))

        Select Case nSect1
            Case 1 : sCNCSheetName = sCNCSheetName + psJobName
            Case 2 : sCNCSheetName = sCNCSheetName + psMatName
            Case 3 : sCNCSheetName = sCNCSheetName + psMatAttrib
            Case 4 : sCNCSheetName = sCNCSheetName + psLabel1
            Case 5 : sCNCSheetName = sCNCSheetName + psLabel2
            Case 6 : sCNCSheetName = sCNCSheetName & ""
        End Select
        Select Case nSect2
            Case 1 : sCNCSheetName = sCNCSheetName + psJobName
            Case 2 : sCNCSheetName = sCNCSheetName + psMatName
            Case 3 : sCNCSheetName = sCNCSheetName + psMatAttrib
            Case 4 : sCNCSheetName = sCNCSheetName + psLabel1
            Case 5 : sCNCSheetName = sCNCSheetName + psLabel2
            Case 6 : sCNCSheetName = sCNCSheetName & ""
        End Select
        Select Case nSect3
            Case 1 : sCNCSheetName = sCNCSheetName + psJobName
            Case 2 : sCNCSheetName = sCNCSheetName + psMatName
            Case 3 : sCNCSheetName = sCNCSheetName + psMatAttrib
            Case 4 : sCNCSheetName = sCNCSheetName + psLabel1
            Case 5 : sCNCSheetName = sCNCSheetName + psLabel2
            Case 6 : sCNCSheetName = sCNCSheetName & ""
        End Select
        Select Case nSect4
            Case 1 : sCNCSheetName = sCNCSheetName + psJobName
            Case 2 : sCNCSheetName = sCNCSheetName + psMatName
            Case 3 : sCNCSheetName = sCNCSheetName + psMatAttrib
            Case 4 : sCNCSheetName = sCNCSheetName + psLabel1
            Case 5 : sCNCSheetName = sCNCSheetName + psLabel2
            Case 6 : sCNCSheetName = sCNCSheetName & ""
        End Select
        Select Case nSect5
            Case 1 : sCNCSheetName = sCNCSheetName + psJobName
            Case 2 : sCNCSheetName = sCNCSheetName + psMatName
            Case 3 : sCNCSheetName = sCNCSheetName + psMatAttrib
            Case 4 : sCNCSheetName = sCNCSheetName + psLabel1
            Case 5 : sCNCSheetName = sCNCSheetName + psLabel2
            Case 6 : sCNCSheetName = sCNCSheetName & ""
        End Select
        Return sCNCSheetName
    End Function

    ''' <summary>
    ''' This function takes the key of the data to be put on to the drawing, and places them
    ''' on it correctly.
    ''' </summary>
    ''' <param name="psPartName"></param>
    ''' <param name="psPartNum"></param>
    ''' <param name="psMaterial"></param>
    ''' <param name="psXDim"></param>
    ''' <param name="psYDim"></param>
    ''' <param name="psZDim"></param>
    ''' <param name="psQuantity"></param>
    ''' <param name="psSectionKey"></param>
    ''' <param name="psPrefix2"></param>
    ''' <param name="psPrefix3"></param>
    ''' <param name="psPrefix4"></param>
    ''' <param name="psPrefix5"></param>
    ''' <param name="psJobName"></param>
    ''' <param name="psIsAssembly"></param>
    ''' <param name="psLabel1"></param>
    ''' <param name="psLabel2"></param>
    ''' <param name="psLabel3"></param>
    ''' <param name="psLabel4"></param>
    ''' <returns></returns>
    Public Function GenPartName(ByVal psPartName As String, ByVal psPartNum As String, ByVal psMaterial As String, ByVal psXDim As String, ByVal psYDim As String, ByVal psZDim As String, ByVal psQuantity As String, ByVal psSectionKey As PartNameSectionIdentifier, ByVal psPrefix2 As String, ByVal psPrefix3 As String, ByVal psPrefix4 As String, ByVal psPrefix5 As String, ByVal psJobName As String, ByVal psIsAssembly As Boolean, ByVal psLabel1 As String, ByVal psLabel2 As String, ByVal psLabel3 As String, ByVal psLabel4 As String) As String
        'Parameters:     psSectionKey - See NamingSectCode comments for
        '                          formatting of number code
        Dim sRetCode As String
        Dim sSect1 As String = ""
        Dim sSect2 As String = ""
        Dim sSect3 As String = ""
        Dim sSect4 As String = ""
        Dim sSect5 As String = ""

        ' For assemblies the part name fills the job-name slot, so section key 9 shows the part
        ' name instead of psJobName.
        If psIsAssembly Then
            sJobName = psPartName
        Else
            sJobName = psJobName
        End If

        ' GetNameSection reads these instance fields, not parameters, so they must all be assigned
        ' before sRetCode is built.
        sPartName = psPartName
        sPartNum = psPartNum
        sMaterial = psMaterial
        sXDim = psXDim
        sYDim = psYDim
        sZDim = psZDim
        sQty = psQuantity
        sLabel1 = psLabel1
        sLabel2 = psLabel2
        sLabel3 = psLabel3
        sLabel4 = psLabel4

        sSect1 = psSectionKey.Sect1
        sSect2 = psSectionKey.Sect2
        sSect3 = psSectionKey.Sect3
        sSect4 = psSectionKey.Sect4
        sSect5 = psSectionKey.Sect5

        '
        sRetCode = ""
        ' The first section never gets a prefix. Key 8, or any key outside 1 to 13, drops both the
        ' value and its prefix. For example, keys 1, 2, 4 with prefixes "-" and "_" give
        ' "DOOR-A1_12.0000".
        sRetCode = sRetCode + GetNameSection(sSect1, "") + GetNameSection(sSect2, psPrefix2) + _
                    GetNameSection(sSect3, psPrefix3) + GetNameSection(sSect4, psPrefix4) + _
                    GetNameSection(sSect5, psPrefix5)
        ' Spaces in the prefixes and in the field values all become underscores.
        sRetCode = sRetCode.Replace(" ", "_")
        '
        GenPartName = sRetCode
    End Function
    Private Function GetNameSection(ByVal psKey As Integer, ByVal psDelimiter As String) As String
        Dim sRetVal As String = ""

        Select Case psKey
            Case 1 : sRetVal = psDelimiter + sPartName
            Case 2 : sRetVal = psDelimiter + sPartNum
            Case 3 : sRetVal = psDelimiter + sMaterial
            Case 4 : sRetVal = psDelimiter + sXDim
            Case 5 : sRetVal = psDelimiter + sYDim
            Case 6 : sRetVal = psDelimiter + sZDim
            Case 7 : sRetVal = psDelimiter + sQty
            Case 8 : sRetVal = ""
            Case 9 : sRetVal = psDelimiter + sJobName
            Case 10 : sRetVal = psDelimiter + sLabel1
            Case 11 : sRetVal = psDelimiter + sLabel2
            Case 12 : sRetVal = psDelimiter + sLabel3
            Case 13 : sRetVal = psDelimiter + sLabel4
        End Select

        Return sRetVal
    End Function
    'Description:    Right now, this function removes quotation marks
    '
    Public Function StripQuotation(ByVal psString As String) As String
        'If It has a leading and trailing quote
        '
        Dim sRet As String = ""
        ' Only text with a quote at both ends is unwrapped. For example, the quoted text ABC gives
        ' ABC. Any other input returns "", not the original text.
        If Mid(psString, 1, 1) = ControlChars.Quote Then
            If Mid(psString, psString.Length, 1) = ControlChars.Quote Then
                sRet = Mid(psString, 2, psString.Length - 2)
            End If
        End If
        '
        Return sRet
    End Function

End Class
