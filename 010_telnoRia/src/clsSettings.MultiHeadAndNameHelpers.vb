Option Compare Text
#Region "Imports"
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports rcGlobalExceptionHandler
#End Region

Partial Public Class clsSettings
    Implements System.ComponentModel.INotifyPropertyChanged
#Region "Class Variables"

#End Region

#Region "Properites"

    Public Property MultiPostActive() As Boolean
        Get
            ' Any value other than "0" and "1", including Nothing, reads as False.
            If _MultiPostActive = "0" Then
                Return False
            ElseIf _MultiPostActive = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _MultiPostActive = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "1")
            Else
                _MultiPostActive = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "0")
            End If
            ' This is the only setter in this file that raises PropertyChanged, so bindings to the
            ' other properties are not told of changes.
            NotifyPropertyChanged("MultiPostActive")
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer skips JobRunFlags because of this attribute. The other public read/write
    ''' properties are not marked, so deserializing this class would run their setters, and those
    ''' write the registry.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property JobRunFlags() As String
        Get
            Return _JobRunFlags
        End Get
        Set(ByVal value As String)
            _JobRunFlags = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunFlags", value)
        End Set
    End Property
    Public Property ScheduleFileOutput() As Integer
        Get
            ' The cached text is converted here: Nothing gives 0, and non-numeric text throws
            ' InvalidCastException. The setter passes an Integer, so the registry gets a DWORD
            ' while the field keeps text.
            Return CType(_ScheduleFileOutput, Integer)
        End Get
        Set(ByVal value As Integer)
            _ScheduleFileOutput = CType(value, String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileOutput", value)
        End Set
    End Property
    Public Property AcadRestartBegin() As Boolean
        Get
            ' A Nothing string equals "" in VB, so an unset field takes this branch. It writes "0"
            ' to the registry but leaves the field empty, so every read repeats the write until
            ' the setter runs. Any other value reads as False.
            If _AcadRestartBegin = "1" Then
                Return True
            ElseIf _AcadRestartBegin = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0")
                Return False
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _AcadRestartBegin = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "1")
            Else
                _AcadRestartBegin = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0")
            End If
        End Set
    End Property
    Public Property TreeviewDemandLoad() As Boolean
        Get
            ' This follows the same rule as AcadRestartBegin: an empty or Nothing field writes "0"
            ' to the registry on each read until the setter runs.
            If _TreeViewDemandLoad = "1" Then
                Return True
            ElseIf _TreeViewDemandLoad = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeviewDemandLoad", "0")
                Return False
            Else
                Return False
            End If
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
    Public Property ScheduleFileRelativePath() As Integer
        Get
            ' Nothing gives 0, non-numeric text throws, and the registry value is written as a
            ' DWORD.
            Return CType(_ScheduleFileRelativePath, Integer)
        End Get
        Set(ByVal value As Integer)
            _ScheduleFileRelativePath = CType(value, String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileRelativePath", value)
        End Set
    End Property

    Public Property UsePrevCSVImportLocation() As Boolean
        Get
            ' This also follows the AcadRestartBegin rule: an unset field writes "0" to the
            ' registry on each read and reads as False.
            If _UsePrevCSVImportLocation = "1" Then
                Return True
            ElseIf _UsePrevCSVImportLocation = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "0")
                Return False
            Else
                Return False
            End If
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
            ' Every read goes back to the registry, so the field only mirrors the last read or
            ' write. A missing value gives "", and a missing key gives Nothing.
            _PrevCSVImportFolder = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", "")
            Return _PrevCSVImportFolder
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", value)
            _PrevCSVImportFolder = value
        End Set
    End Property

    Public Property IsMultiHead() As Boolean
        Get
            ' The registry is reread on every get, and the setter writes only the registry. Only a
            ' stored "1" is True; a missing value defaults to "0".
            _IsMultiHead = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "0")
            If _IsMultiHead = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", "0")
            End If
        End Set
    End Property

    Public Property MultiHeadSpindleCount As Integer
        Get
            ' If the Router-CIM key itself is missing, GetValue returns Nothing rather than the
            ' 9999 default. Nothing converts to 0, so no default is written and 0 is returned.
            ' Only a missing value under an existing key hits 9999 and is replaced by 2.
            _MultiHeadSpindleCount = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 9999)
            If _MultiHeadSpindleCount = 9999 Then
                _MultiHeadSpindleCount = 2
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 2)
            End If
            Return _MultiHeadSpindleCount
        End Get
        Set(ByVal value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", value)
            _MultiHeadSpindleCount = value
        End Set
    End Property

    Public Property MultiHeadMinimumGap As Decimal
        Get
            ' 9999 again marks a missing value, here replaced by 9. The seeded 9 is an Integer and
            ' is stored as a DWORD. A Decimal from the setter is stored as text through ToString.
            ' Both forms convert back to Decimal on read.
            _MultiHeadMinimumGap = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 9999)
            If _MultiHeadMinimumGap = 9999 Then
                _MultiHeadMinimumGap = 9
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 9)
            End If
            Return _MultiHeadMinimumGap
        End Get
        Set(ByVal value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", value)
            _MultiHeadMinimumGap = value
        End Set
    End Property

    Public Property MultiHeadMaximumGap As Decimal
        Get
            ' A missing maximum gap is seeded with 9, the same default as the minimum gap.
            _MultiHeadMaximumGap = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 9999)
            If _MultiHeadMaximumGap = 9999 Then
                _MultiHeadMaximumGap = 9
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 9)
            End If
            Return _MultiHeadMaximumGap
        End Get
        Set(ByVal value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", value)
            _MultiHeadMaximumGap = value
        End Set
    End Property

    Public Property BeforeAcadRestartPause As Integer
        Get
            ' The marker 99 is tested in the field, not in the registry. This getter never reads
            ' the registry, so it returns whatever was last put in the field.
            If _BeforeAcadRestartPause = 99 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", 8)
                _BeforeAcadRestartPause = 8
            End If
            Return _BeforeAcadRestartPause
        End Get
        Set(value As Integer)
            _BeforeAcadRestartPause = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", value)
        End Set
    End Property

#End Region
#Region "Methods"
    Public Function CheckIfFeatureIsAvailable(psFeatureNumber As Long) As Boolean
        Dim bolFeatureFound As Boolean

        bolFeatureFound = False

        If DeveloperAccessCode.Contains(CStr(psFeatureNumber)) Then
            bolFeatureFound = True
        End If

        Return bolFeatureFound
    End Function
    ''' <summary>
    ''' The branch is printed depth first: a key's values, then each subkey's subtree, closing each
    ''' subkey after its subtree. Values print through ToString, so binary and multi-string values
    ''' show their type name rather than their contents.
    ''' </summary>
    Public Sub PrintKeys(ByVal rkey As RegistryKey)

        Dim value As String
        Dim subkey As RegistryKey
        Dim subkeyNames As String()
        Dim valuenames As String()
        Dim i As Integer

        subkeyNames = rkey.GetSubKeyNames()

        Console.WriteLine(vbCrLf & "Subkeys of " & rkey.Name)
        Console.WriteLine("-----------------------------------------------")

        If (rkey.ValueCount > 0) Then
            valuenames = rkey.GetValueNames()
            For i = 0 To rkey.ValueCount - 1
                Console.WriteLine(vbTab & "{0} = {1}", valuenames(i), rkey.GetValue(valuenames(i)).ToString)
            Next i
        End If

        For Each value In subkeyNames
            subkey = rkey.OpenSubKey(value)
            PrintKeys(subkey)
            subkey.Close()
        Next value
    End Sub
    Public Function AllTrim(ByVal psString As String,
                            ByRef psUCase As Boolean) As String

        ' Empty or Nothing input skips both branches, so the function returns Nothing, not "".
        ' psUCase is ByRef but never changed.
        If Len(psString) > 0 Then
            If psUCase Then
                AllTrim = UCase(RTrim(LTrim(psString)))
            Else
                AllTrim = RTrim(LTrim(psString))
            End If
        End If
    End Function
    Public Function GetPaddedDim(ByVal psDim As String) As String

        Dim iPos As Integer = 0
        Dim dX As Double = 0
        Dim sWholeDim As String = ""
        Dim sFraction As String = ""

        Try
            ' A parsable number is rounded to four decimals, with a leading zero and no digit
            ' grouping, in the current culture. "12.5" gives "12.5000", ".25" gives "0.2500",
            ' "1.23456" gives "1.2346" and "1234.5" gives "1234.5000".
            If Double.TryParse(psDim, dX) Then
                psDim = FormatNumber(dX, 4, TriState.True, TriState.False, TriState.False)
            Else
                ' Text that does not parse is split at its first "." and the fraction is padded or
                ' cut to four characters, never rounded. "A.12345" gives "A.1234" and "A" gives
                ' "A.0000".
                iPos = psDim.IndexOf(".")
                If iPos >= 0 Then
                    sWholeDim = psDim.Substring(0, iPos)
                    sFraction = psDim.Substring(iPos + 1)
                Else
                    sWholeDim = psDim
                End If
                If sFraction.Length = 0 Then
                    sFraction = "0000"
                ElseIf sFraction.Length < 4 Then
                    Do Until sFraction.Length = 4
                        sFraction = sFraction & "0"
                    Loop
                ElseIf sFraction.Length > 4 Then
                    sFraction = sFraction.Substring(0, 4)
                End If
                psDim = sWholeDim & "." & sFraction
            End If
            GetPaddedDim = psDim
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function
    Public Function CreateFolder(ByVal psPath As String) As Boolean
        'Create folder and return status.  If folder already exists, simply return
        'True to indicate it exists.
        'After receiving psPath, parse it into folder names by getting each character
        'and checking it to see if it is a separator.  If so, check the string parsed
        'so far for existence.  If it does not exist, create the folder.  If it does
        'exist, continue parsing until the end of the psPath.
        'DEPENDANCIES-------NONE
        'INPUTS-------------psPath------------------Path for folder(s) to create
        'OUTPUTS------------Returned status as boolean
        'OTHER--------------None
        'ROUTINE CALLED BY--frmAutoCAD.frmAutoCAD.ToolStripButtonOpenForCAM_Click	 
        'ROUTINE CALLS------fso.DirectoryExists,
        '                   CreateFolder()
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------PathSeparator    () must be initialized
        'BITS---------
        'ISSUES-------------Really ignorant loop logic!

        Dim i As Short, sParsedString As String = ""
        Dim bolFilenameFound As Boolean = False

        ' Every path that completes returns True. CreateDirectory failures are not caught here and
        ' reach the caller as exceptions.
        CreateFolder = False

        If My.Computer.FileSystem.DirectoryExists(psPath) Then
            CreateFolder = True
        Else
            'Folder name must be empty before running the loop, hence, empty "sParsedString"
            'each time a requested folder path exists.  Also if a filename is present on the
            'end of the folder path, it mus also be removed.  If this is the case, bolFilenameFound
            'boolean variable signals the end of the loop processing and return True.
            For i = 1 To Len(psPath)
                sParsedString = sParsedString & Mid(psPath, i, 1)
                ' Only a backslash counts as a separator. Each prefix ending in "\" is created if
                ' missing. For "C:\Jobs\A\B", "C:\Jobs\" and "C:\Jobs\A\" are created here and "B"
                ' is created after the loop.
                If Mid(psPath, i, 1) = "\" Then
                    If My.Computer.FileSystem.DirectoryExists(sParsedString) Then
                        'Do nothing
                    Else
                        My.Computer.FileSystem.CreateDirectory(sParsedString)
                    End If
                Else
                    ' A period anywhere in the path sets the flag, including one inside a folder
                    ' name. For "C:\v1.2\out", "C:\v1.2\" is created but "out" is not.
                    If Mid(psPath, i, 1) = "." Then
                        'If folder path contained a period(.) then it is a filename.
                        bolFilenameFound = True
                    End If
                End If
            Next
            'If there was  no filename in the last character of the input path name, then
            'verify existence of the path just in case something unusual happened and then
            'reset the return value.
            If bolFilenameFound = False Then
                If My.Computer.FileSystem.DirectoryExists(psPath) Then
                    CreateFolder = True
                Else
                    My.Computer.FileSystem.CreateDirectory(psPath)
                    CreateFolder = True
                End If
            Else
                CreateFolder = True
            End If
        End If
    End Function
    Public Sub DeleteFilesFromFolder(ByVal Folder As String)
        Try
            If Directory.Exists(Folder) Then
                Dim files As String() = Directory.GetFiles(Folder)
                Dim dir As String
                ' Files are deleted at every level, but the folders themselves stay. Each
                ' recursive call has its own Catch. A failing delete ends the work in that folder
                ' and its remaining subfolders, while the level above carries on.
                For Each sFile As String In files
                    File.Delete(sFile)
                Next
                Dim dirs As String() = Directory.GetDirectories(Folder)
                For Each dir In dirs
                    Call DeleteFilesFromFolder(dir)
                Next
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub
    Public Sub WalkRegistryBranch()

        ' "SOFTWARE" differs in case from "Software" in the properties. Registry names are
        ' case-insensitive, so this opens the same branch, read-only.
        Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\BRAVINOR.COM\Applications\Router-CIM")
        If rkey IsNot Nothing Then
            PrintKeys(rkey)
            rkey.Close()
        End If

    End Sub
    Public Function ReturnGUID() As String

        Dim Guid As Guid = Guid.NewGuid()

        ' Guid.ToString() gives the lowercase 36-character form, so the result is 38 characters,
        ' like "{xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}".
        Return "{" & Guid.ToString() & "}"

    End Function
    Public Function CheckNull(ByVal psVariant As Object,
                              ByVal psImpliedType As bsGlobals.nVarType,
                     Optional ByRef psDefaultValue As Object = Nothing) As Object
        'COMMENTS-----------None
        'ROUTINE CALLED FROM--Everywhere
        'INPUTS-------------psVariant-----The variant to be tested for Empty, Null, or Nothing
        '                   psImpliedType-The variant type that is expected. It must be a value from
        '                                 the enumerated vartype defined in the bsGlobalVariables.vb
        '                                 file.  This value tells CheckNUll what type of value to
        '                                 look for.
        '                   psDefault value-This argument lets the call program specify the default
        '                                 it wants this routine to return.  If the call program does
        '                                 not specify one, this routine looks for its own default
        '                                 based on psImpliedType.
        'BITS---------------None
        'PREREQUISITES------None
        'OUTPUTS------------retVal-------The return value--either initialized variant or original variant
        'ISSUES-------------None
        'OTHER--------------None

        Dim psType As Integer
        Dim retVal As Object

        psType = VarType(psVariant)
        ' VarType gives 0 for Empty, 1 for DBNull and 9 for Nothing. A non-null object whose type
        ' VarType does not map, such as a class instance, also reports 9 and is replaced by the
        ' default in the same way.
        If psType = 0 Or psType = 1 Or psType = 9 Then
            Select Case psImpliedType
                Case bsGlobals.nVarType.vrstring
                    ' A supplied default is returned as is, whatever its type. Only when it is
                    ' Nothing does the implied type pick "", 0 or Date.MinValue. Types other than
                    ' string, integer and date fall back to "".
                    If IsNothing(psDefaultValue) Then
                        retVal = ""
                    Else
                        retVal = psDefaultValue
                    End If
                Case bsGlobals.nVarType.vrInteger
                    If IsNothing(psDefaultValue) Then
                        retVal = 0
                    Else
                        retVal = psDefaultValue
                    End If
                Case bsGlobals.nVarType.vrDate
                    If IsNothing(psDefaultValue) Then
                        retVal = Date.MinValue
                    Else
                        retVal = psDefaultValue
                    End If
                Case Else
                    If IsNothing(psDefaultValue) Then
                        retVal = ""
                    Else
                        retVal = psDefaultValue
                    End If
            End Select
        Else
            ' Any non-null value, including "" or 0, is returned unchanged and is not converted to
            ' psImpliedType.
            retVal = psVariant
        End If

        Return retVal
    End Function
    Public Function CheckBooleanNull(ByVal psVariable As Object) As Boolean
        'Receive a variable assumed to be boolean and verify if it is a null (empty,
        'Nothing, or commpletely null as in a database table).  Return true if it is a boolean
        'or false if it is not.  If it is a boolean, just return the value of psVariable.
        'COMMENTS-----------None
        'ROUTINE CALLED FROM--Everywhere a null boolean needs to be checked for
        'INPUTS-------------psVariable-----The variable to be tested for Empty, Null, or Nothing
        'OUTPUTS------------psVariable-----On entry:  A boolean value that may or may not be a boolean
        '                                 null value
        '                                 On return: The original variable if it is not null, or false
        '                                 if it is.
        '                   TRUE or FALSE
        'BITS---------------None
        'PREREQUISITES------None
        'ISSUES-------------None
        'OTHER--------------None

        If IsDBNull(psVariable) = True Or Not (TypeOf (psVariable) Is Boolean) Then
            ' Anything not already a Boolean, such as "True", "1" or 1, counts as null and gives
            ' False. No conversion is attempted.
            CheckBooleanNull = False
        Else
            CheckBooleanNull = CType(psVariable, Boolean)
        End If

    End Function
    Public Function GetPartType(ByVal psString As String) As String
        'Get the extension of the file name received in psString and return it without
        'the string extension character (i.e., ".").
        'DEPENDANCIES-------None
        'INPUTS-------------psString----------File name string presumed to have an extension after
        '                                    the period
        'OUTPUTS------------Returned value------String containing the characters to the right of
        '                                       the period in the input psString
        'OTHER--------------None
        'ROUTINE CALLED BY--Various
        'ROUTINE CALLS------None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------periodPos        (i.e., "."
        'BITS---------------None
        'ISSUES-------------None
        'OTHER--------------None
        'PROCESSING---Get the length of psSpring.
        '           Get the last five characters of psString (always assuming
        '           there is a file extension.)
        '           Find the . (presumed) in the five character string.  If it
        '           is the 5th character, the extension is four characters.
        '           Return everything after the period (which could be the 
        '           extension.
        Dim iLen As Integer

        iLen = Len(psString)

        Try
            ' The leftmost period within the last five characters wins: "ab.c.d" gives "C.D" and
            ' "file.tar.gz" gives "GZ". An extension longer than four characters gives "". For a
            ' name of four characters or fewer, or Nothing, Mid gets a start below 1 and throws,
            ' and the Catch returns "".
            If Mid(psString, iLen - 4, 1) = "." Then
                GetPartType = UCase(Mid(psString, iLen - 3, 4))
            ElseIf Mid(psString, iLen - 3, 1) = "." Then
                GetPartType = UCase(Mid(psString, iLen - 2, 3))
            ElseIf Mid(psString, iLen - 2, 1) = "." Then
                GetPartType = UCase(Mid(psString, iLen - 1, 2))
            ElseIf Mid(psString, iLen - 1, 1) = "." Then
                GetPartType = UCase(Mid(psString, iLen, 1))
            Else
                GetPartType = ""
            End If
        Catch ex As Exception
            GetPartType = ""
        End Try
    End Function
    Public Function CheckShapeDoneStatus(ByVal psDrawing As String,
                                         ByRef psShapeDoneFile As String) As Short
        'Check if the current part is in the knowledge folder by checking the shape file in the
        'shape done folder.
        'COMMMENTS----------Both the drawing file date and the shape done file date are compared to
        '                   assure the shape done file is more recent.  This is important because
        '                   some parts are deceiving in that in reality they are a series of shapes
        '                   that are modified from existing shapes to create a complete part.  This
        '                   can be observed easiest in a part of irregular shape, like a frigate.
        '                   Therefore to assure that the shape done file is "really done" a check
        '                   of the drawing file date should be enforced.  If the drawing date is
        '                   older than the shape done file date, then it can be assured that it is
        '                   done, otherwise, what is being checked is not truly done.
        'DEPENDANCIES-------None
        'INPUTS-------------psDrawing----------Drawing file
        '                   psShapeDoneFile-----Shape file in shape done folder
        'OUTPUTS------------Returned value------As its name implies, prior to calling...
        '                                       0=Shape file previously processed 
        '                                         (remains done)
        '                                       1=No shape file has yet been processed
        '                                         (needs to be done)
        '                                       2=Drawing file for this is partly done 
        '                                         and, therefore, is dated older than 
        '                                         the shape file (remains done)
        'OTHER--------------None
        'ROUTINE CALLED BY--ReconcileCurrentPart	 
        'ROUTINE CALLS------My.Computer.FileSystem.GetFileInfo().LastWriteTime
        '                   My.Computer.FileSystem.FileExists()
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------psShapeDoneFile () must be initialized
        'BITS---------
        'PROCESSING---Check the existence of the shape done file
        '           Get the write time of the shape done file if it exists
        '           Get the write time of the drawing file if it exists
        'BITS---------------None
        'ISSUES-------------None
        'OTHER--------------None

        Dim bolExit As Boolean = False
        Dim iRtn As Short
        Dim dteDrawingDate, dteShapeDate As Date

        With My.Computer.FileSystem
            If .FileExists(psShapeDoneFile) Then
                dteShapeDate = My.Computer.FileSystem.GetFileInfo(psShapeDoneFile).LastWriteTime
            Else
                ' A missing shape file returns 0 without looking at the drawing.
                iRtn = 0
                bolExit = True
            End If

            If bolExit = False Then
                If .FileExists(psDrawing) Then
                    dteDrawingDate = My.Computer.FileSystem.GetFileInfo(psDrawing).LastWriteTime
                Else
                    iRtn = 2
                    bolExit = True
                End If
            End If

            If bolExit = False Then
                ' The codes as this routine sets them are as follows. 0 means the shape file is
                ' missing, or the drawing was last written at the same time as or after the shape
                ' file. 1 means the drawing is strictly older than the shape file. 2 means the
                ' shape file exists but the drawing does not.
                If dteDrawingDate < dteShapeDate Then
                    'Drawing file hasn't been closed fully
                    iRtn = 1
                Else
                    'Drawing file has been closed
                    iRtn = 0
                End If
            End If
        End With

        CheckShapeDoneStatus = iRtn

    End Function
    Public Function ConvertBoolean(ByVal psBoolVal As Boolean) As String
        'If psBoolVal  is true, change it to "1" and return it.  Else, if it is false, change
        'it to "0" and return it.
        'DEPENDANCIES-------None
        'INPUTS-------------pbBooleanValue--------Boolean Input
        'OUTPUTS------------Returned value(s)----1 or 0
        'OTHER--------------None
        'ROUTINE CALLED BY--SaveToMDB
        'ROUTINE CALLS------None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------None
        'BITS---------
        'PROCESSING---If true, return "1"
        '           If false, return "0"
        'ISSUES-------------None
        'OTHER--------------None

        If psBoolVal = True Then
            ConvertBoolean = "1"
        Else
            ConvertBoolean = "0"
        End If

    End Function
    Public Function GenCNCSheetName(ByVal psJobName As String,
                                    ByVal psMatName As String,
                                    ByVal psMatAttrib As String,
                                    ByVal psLabel1 As String,
                                    ByVal psLabel2 As String, psKey As Integer) As String
        'Create the BP/CNC submit sheet name that will be used in the grid being lowered to the CNC
        'machine.  The grid provides a quick review of the job about to be run.
        'COMMENTS-----------None
        'PROGRAM FLAW-------None
        'INPUTS-------------psJobName----------Job name
        '                   psMatName-----------Material name
        '                   psMatAttrib---------Material attribute
        '                   psLabel1------------The data in label 1 for the select BP shape
        '                   psLabel2------------The data in label 2 for the select BP shape
        'OUTPUTS------------Returned name------The BP/CNC Assembly name (this is the same as the
        '                                       material file name for the Yaskawa machine.
        'OTHER--------------None
        'ROUTINE CALLED BY
        'ROUTINE CALLS------None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------None
        'BITS--------------
        'ISSUES-------------None
        'OTHER--------------None

        Dim S1, S2, S3, S4, S5 As Short  'Section key number values

        Dim sPartName As String = "" 'Part name as defined in the BP/CNC drawing table.

        'Get the section key DIMs
        S1 = Int(CDbl(Mid(psKey, 1, 1)))
        S2 = Int(CDbl(Mid(psKey, 2, 1)))
        S3 = Int(CDbl(Mid(psKey, 3, 1)))
        S4 = Int(CDbl(Mid(psKey, 4, 1)))
        S5 = Int(CDbl(Mid(psKey, 5, 1)))

        'Using the first sections key value, create the ASSEMBLY name
        Select Case S1
            Case 1
                sPartName = sPartName & psJobName
            Case 2
                sPartName = sPartName & psMatName
            Case 3
                sPartName = sPartName & psMatAttrib
            Case 4
                sPartName = sPartName & psLabel1
            Case 5
                sPartName = sPartName & psLabel2
            Case 6
                sPartName = sPartName & ""
        End Select

        'Using the second sections key value, create the ASSEMBLY name
        Select Case S2
            Case 1
                sPartName = sPartName & psJobName
            Case 2
                sPartName = sPartName & psMatName
            Case 3
                sPartName = sPartName & psMatAttrib
            Case 4
                sPartName = sPartName & psLabel1
            Case 5
                sPartName = sPartName & psLabel2
            Case 6
                sPartName = sPartName & ""
        End Select

        'Using the third sections key value, create the ASSEMBLY name
        Select Case S3
            Case 1
                sPartName = sPartName & psJobName
            Case 2
                sPartName = sPartName & psMatName
            Case 3
                sPartName = sPartName & psMatAttrib
            Case 4
                sPartName = sPartName & psLabel1
            Case 5
                sPartName = sPartName & psLabel2
            Case 6
                sPartName = sPartName & ""
        End Select

        'Using the fourth sections key value, create the ASSEMBLY name
        Select Case S4
            Case 1
                sPartName = sPartName & psJobName
            Case 2
                sPartName = sPartName & psMatName
            Case 3
                sPartName = sPartName & psMatAttrib
            Case 4
                sPartName = sPartName & psLabel1
            Case 5
                sPartName = sPartName & psLabel2
            Case 6
                sPartName = sPartName & ""
        End Select

        'Using the fifth sections key value, create the ASSEMBLY name
        Select Case S5
            Case 1
                sPartName = sPartName & psJobName
            Case 2
                sPartName = sPartName & psMatName
            Case 3
                sPartName = sPartName & psMatAttrib
            Case 4
                sPartName = sPartName & psLabel1
            Case 5
                sPartName = sPartName & psLabel2
            Case 6
                sPartName = sPartName & ""
        End Select

        Return sPartName

    End Function
    Public Function GenPartName(ByVal psPartName As String,
                                 ByVal psPartNum As String,
                                 ByVal psMaterial As String,
                                 ByVal psXDim As String,
                                 ByVal psYDim As String,
                                 ByVal psZDim As String,
                                 ByVal psQuantity As String,
                                 ByVal psSectionKey As valtaVan.ZALRELIO_Shared_Datatypes.PartNameSectionIdentifier,
                                 ByVal psPrefix2 As String,
                                 ByVal psPrefix3 As String,
                                 ByVal psPrefix4 As String,
                                 ByVal psPrefix5 As String,
                                 ByVal psJobName As String,
                                 ByVal psIsAssembly As Boolean,
                                 ByVal psLabel1 As String,
                                 ByVal psLabel2 As String,
                                 ByVal psLabel3 As String,
                                 ByVal psLabel4 As String) As String
        'Called by CreateScheduleDR in classes
        'COMMENTS-----------None
        'PROGRAM FLAW-------None
        'INPUTS-------------psPartName----------Part name
        '                   psPartNum-----------Part number
        '                   psMaterial----------Material name
        '                   psXDim--------------X dimension (width for profiling and sheetmetal.  Not
        '                                       set for manual parts)
        '                   psYDim--------------Y dimension (length for profiling, sheetmetal.  Not
        '                                       set for manual parts)
        '                   psZDim--------------Z dimension (height for profiling and sheetmetal. 
        '                                       Not set for manual parts)
        '                   psQuantity----------Quantity
        '                   psSectionKey--------Section key---determines the placement or priority
        '                                       of the first part name query result.  It is a 
        '                                       string of digits with five values between 1 and 6.
        '                                       The value is used as an argument to a select case
        '                                       in GET...
        '                                       The key numbers indicate the following:
        '                                       Section #1-->ASSEMBLY (part!) name and part number (if not 
        '                                                        16041)
        '                                       Section #2-->2nd query result concatenated to the first
        '                                       Section #3-->3rd query result concatenated to the first
        '                                       Section #4-->4th query result concatenated to the first
        '                                       Section #5-->5th query result concatenated to the first
        '                                       1=Part name
        '                                       2=Material name
        '                                       3=Material attribute
        '                                       4=Label 1
        '                                       5=Label 2
        '                                       6=Non (not used)
        '                   psPrefix2-----Prefix for the second section
        '                   psPrefix3-----Prefix for the third section
        '                   psPrefix4-----Prefix for the fourth section
        '                   psPrefix5-----Prefix for the fifth section
        'OUTPUTS------------Returned name------The part name comprised of any of the following values
        '                                       depending on the psSectionKey value: Part name (from the
        '                                       drawing sql command itself, Width, Height, Quantity.
        'OTHER--------------None
        'ROUTINE CALLED BY--
        'ROUTINE CALLS------GetNameSection() (local)
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------
        'BITS--------------
        'PROCESSING---Call GetNameSection
        'ISSUES-------------None
        'OTHER--------------None

        Dim S1 As String = ""   'Section key #1 value
        Dim S2 As String = ""   'Section key #2 value
        Dim S3 As String = ""   'Section key #3 value
        Dim S4 As String = ""   'Section key #4 value
        Dim S5 As String = ""   'Section key #5 value
        Dim sPartDelimiter As String = ""   'Part name separator/delimiter

        ' For an assembly, the job-name section (key 9) carries the part name instead of the job
        ' name.
        If psIsAssembly = True Then
            sJobName = psPartName
        Else
            sJobName = psJobName
        End If

        ' GetNameSection reads these class fields rather than parameters. All of them must be
        ' assigned before the Return below builds the sections, and each call overwrites every
        ' one.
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

        'Note:  All of the variables used in the decision table are class level to eliminate
        '       shared variables that, when used with ADO methods, result in compilable but
        'unoperable code.  Therefore the return part name takes the much less optimum form as also
        'seen in the BeforeMAR 'optimized' return part name.
        S1 = psSectionKey.Sect1
        S2 = psSectionKey.Sect2
        S3 = psSectionKey.Sect3
        S4 = psSectionKey.Sect4
        S5 = psSectionKey.Sect5

        ' The first section never gets a prefix. Spaces anywhere in the result, including inside
        ' prefixes, become underscores. Example: keys 1,7,8,8,8 with prefix2 "-", part "Side
        ' Panel" and quantity "4" give "Side_Panel-4".
        Return (sPartDelimiter & GetNameSection(S1, "") &
                     GetNameSection(S2, psPrefix2) &
                     GetNameSection(S3, psPrefix3) &
                     GetNameSection(S4, psPrefix4) &
                     GetNameSection(S5, psPrefix5)).Replace(" ", "_")

    End Function
    Private Function GetNameSection(ByVal psKey As Integer,
                                    ByVal psDelimiter As String) As String
        'Create and return the desired section of the part name as delimited by the section key.
        'COMMENTS-----------None
        'PROGRAM FLAW-------None
        'INPUTS-------------psKey------------Section key---determines the placement or priority of
        'the first part name query result.  It is a string of length three and only serves to determine
        '                   whether or not           or to which section of the user This value, which
        'is less than 9, is used as an argument to GET
        '                   psDelimiter---------Delimiter to be used between the key forth section
        '                                       loops
        'OUTPUTS----------------------------------The forth section of the part name as determined by
        '                                       the section key.
        'OTHER--------------None
        'ROUTINE CALLED BY--cDoLink
        'ROUTINE CALLS------None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------None()
        'BITS---------------None
        'PROCESSING---Get the part name section represented by the section key.
        'ISSUES-------------UNO
        'OTHER--------------None

        Dim sNameSection As String = ""

        ' Key 8, or any key outside 1 to 13, returns "" without the delimiter. Every other key
        ' adds the delimiter even when its field is empty, so key 4 with an empty sXDim still
        ' contributes the prefix alone.
        Select Case psKey
            Case 1
                sNameSection = psDelimiter & sPartName
            Case 2
                sNameSection = psDelimiter & sPartNum
            Case 3
                sNameSection = psDelimiter & sMaterial
            Case 4
                sNameSection = psDelimiter & sXDim
            Case 5
                sNameSection = psDelimiter & sYDim
            Case 6
                sNameSection = psDelimiter & sZDim
            Case 7
                sNameSection = psDelimiter & sQty
            Case 8
                sNameSection = ""
            Case 9
                sNameSection = psDelimiter & sJobName
            Case 10
                sNameSection = psDelimiter & sLabel1
            Case 11
                sNameSection = psDelimiter & sLabel2
            Case 12
                sNameSection = psDelimiter & sLabel3
            Case 13
                sNameSection = psDelimiter & sLabel4
        End Select

        Return sNameSection

    End Function
    ''' <summary>
    ''' Both ends must be quotes, or "" is returned rather than the input. Only one quote is removed
    ''' from each end, and inner quotes stay. For example, "abc" in quotes gives abc, while unquoted
    ''' abc gives "".
    ''' </summary>
    Public Function StripQuotation(ByVal psString As String) As String
        'Strip all quotation marks from the beginning and end of the string.
        'DEPENDANCIES-------None
        'INPUTS-------------pssString------------String to be processed
        'OUTPUTS------------Returned file name-String without the extension
        'OTHER--------------None
        'ROUTINE CALLED BY--Various	 
        'ROUTINE CALLS------None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------None
        'BITS--------------
        'PROCESSING---Strip (substring) the left quotation mark.
        '           Strip (substring) the character from the right starting with the
        '           character counter having decremented from 2.
        'ISSUES-------------None
        'OTHER--------------TRimStart (or TrimEnd) could have been used but the author
        '                   did not know about them at the time.

        StripQuotation = ""

        'Strip out the left quote if it exists.
        If Mid(psString, 1, 1) = Chr(34) Then
            'Strip out the right string if it exists
            If Mid(psString, psString.Length, 1) = Chr(34) Then
                StripQuotation = Mid(psString, 2, psString.Length - 2)
            End If
        End If

    End Function
    Public Function ScanShapeDoneFolder(ByVal psShapeDoneFolder As String,
                                        ByVal psKnowledgeFolder As String)
        'Check for existence and create folders, if necessary, as listed in the knowledge database
        '*mdb file.
        'Called By 
        'Calling FilesSystemObject that needs to be dimmed in the calling program
        'Called by Form Initialization routine
        'Calls the aceDatabase routine.
        'Calls the cSetAndOpenDatabase
        'COMMENTS-----------None
        'PROGRAM FLAW-------None
        'INPUTS-------------psShapeDoneFolder----Top level ShapeDone Folder
        '                   psKnowledgeFolder---Knowledge folder
        'ROUTINE CALLED BY--
        'ROUTINE CALLS-----None
        'CALLED PROGRAMS----None
        'FILES--------------None 
        'PREREQUISITES------None
        'BITS---------------None
        'ISSUES-------------None
        'OTHER--------------None

        Dim sFilename As String = ""

        ' Dir with "*.*" and no attributes lists files only, not subfolders. The Dir() call in the
        ' loop continues this same enumeration, so any Dir call with a pattern in between would
        ' restart it.
        sFilename = Dir(psKnowledgeFolder & "\*.*")

        If sFilename = "" Then Exit Function

        Do Until sFilename = ""
            ' There is one subfolder per knowledge file, named from StripExt of the file name.
            ' Files that give the same name share one folder, which is created only once.
            Dim sShapeDoneFolder As String = psShapeDoneFolder & "\" & StripExt(sFilename)
            If My.Computer.FileSystem.DirectoryExists(sShapeDoneFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(sShapeDoneFolder)
            End If
            sFilename = Dir()
        Loop

    End Function
#End Region
End Class
