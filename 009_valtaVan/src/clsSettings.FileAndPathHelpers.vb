' Helper routines for the settings class: creating one folder per file, trimming extensions and
' paths, padding and checking strings, probing the registry, launching processes, formatting
' decimals, setting the async-nesting flag, deleting the job-run flag file and hashing text. Most
' methods stand alone and work only on their arguments. ScanShapeDoneFolder relies on StripExt,
' and HasSpecialCharacters relies on IsValidChar. The class members DeBuggerOn, PartCutOrder,
' AlternativeNestEngineSettings, JobRunFlags and objExceptHandle are the only shared state.
' ScanShapeDoneFolder and KillFile both use the VB Dir function, which keeps one enumeration for
' the whole process, so KillFile must not be called while the folder scan is running.
Imports rcGlobalExceptionHandler
Imports Microsoft
Imports System.Reflection
Imports System.ComponentModel

Partial Public Class clsSettings
    Implements INotifyPropertyChanged


#Region "Private Members"


    ' Exception handler


#End Region


#Region "Init "

#End Region


#Region "Public Props"

#Region "App.Config Elements"


#End Region


#End Region

#Region "Public Methods"



    ''' <summary>
    ''' For every file that matches *.* in psKnowledgeFolder, makes sure a subfolder with the same
    ''' name minus its extension exists under psShapeDoneFolder. For example, Part1.dxf leads to
    ''' psShapeDoneFolder\Part1. Folders that already exist are left alone. An empty knowledge
    ''' folder returns at once.
    ''' </summary>
    Public Function ScanShapeDoneFolder(psShapeDoneFolder As String, psKnowledgeFolder As String)

        Dim sKD_DirName As String
        Dim sFilename As String
        ' Dir$ with a pattern starts a new enumeration and returns only the bare file name. Each
        ' later Dir$() call with no arguments returns the next match, and an empty string marks
        ' the end.
        sKD_DirName = Dir$(psKnowledgeFolder & "\*.*")

        If sKD_DirName = "" Then Exit Function

        Do While sKD_DirName <> ""
            ' Dir$ gives a name with no directory, so StripExt only removes the extension here.
            sFilename = psShapeDoneFolder & "\" & Me.StripExt(sKD_DirName)
            If Not My.Computer.FileSystem.DirectoryExists(sFilename) Then
                My.Computer.FileSystem.CreateDirectory(sFilename)
            End If
            sKD_DirName = Dir$()
        Loop

    End Function

    Public Function TemplateCheck(psTest As clsGlobalStructures.TemplatePartdata) As clsGlobalStructures.TemplatePartdata

        Return New clsGlobalStructures.TemplatePartdata

    End Function
    'This Function finds the actual path (with spaces etc) from the command line content
    Public Function GetPath(psPath As String) As String

        Dim i As Int16
        Dim nAfterSlash As Int16

        ' Scans backwards for the last backslash and keeps everything up to and including it. For
        ' "C:\Jobs\a b.dxf", the backslash is at position 8, nAfterSlash is 15 - 8 = 7, and the
        ' result is "C:\Jobs\". If there is no backslash, the result is Nothing. The Int16 counter
        ' limits input to 32767 characters.
        For i = Len(psPath) To 1 Step -1
            If Mid(psPath, i, 1) = "\" Then
                nAfterSlash = Len(psPath) - i
                GetPath = Mid(psPath, 1, Len(psPath) - nAfterSlash)
                ' Setting i to 0 makes the loop stop after its next decrement, so only the last
                ' backslash counts.
                i = 0
            End If
        Next i

    End Function

    ''' <summary>
    ''' Both parameters are ByRef, so the caller's InString is replaced by the padded text. Nothing
    ''' and DBNull become "". The value is trimmed, then either padded with trailing spaces or cut
    ''' to exactly PadLen characters. For example, "  ab " with PadLen 4 becomes "ab  ", and
    ''' "abcdef" becomes "abcd".
    ''' </summary>
    Public Function Paddit(ByRef InString As Object, ByRef PadLen As Integer)

        If InString Is Nothing Then InString = ""
        If IsDBNull(InString) Then InString = ""
        InString = InString.ToString.Trim

        Dim InLen As Integer
        InLen = Len(InString)
        If InLen < PadLen Then
            Do Until Len(InString) >= PadLen
                InString = InString & " "
            Loop
        Else

            If InLen > PadLen Then
                InString = Microsoft.VisualBasic.Mid(InString, 1, PadLen)
            End If
        End If
        Paddit = InString
    End Function

    Public Function StripExt(psFileName As String) As String

        Dim sFilePath As String
        Dim sFileNameNoExt As String

        ' Keeping the directory part means only the last extension is removed: "C:\a\b.v2.dwg"
        ' becomes "C:\a\b.v2". A bare "b.dwg" gives an empty directory, and Combine then returns
        ' just "b".
        sFilePath = System.IO.Path.GetDirectoryName(psFileName)
        sFileNameNoExt = System.IO.Path.GetFileNameWithoutExtension(psFileName)

        Return System.IO.Path.Combine(sFilePath, sFileNameNoExt)

    End Function

    Function StripBadChars(ByVal psString As String) As String

        'Converts any characters in a supplied string which are not acceptable in a file name
        ' to a space.  Used to clean destination folder path name.

        Dim sString As String

        ' Len of Nothing is 0, so both a null and an empty input return "".
        If Len(psString) > 0 Then
            sString = psString
            ' Chr(34), Chr(39) and Chr(44) are the double quote, the single quote and the comma.
            sString = Replace(sString, Chr(34), " ")
            sString = Replace(sString, Chr(39), " ")
            sString = Replace(sString, Chr(44), " ")
        Else
            sString = ""
        End If

        StripBadChars = sString

    End Function

    Public Function StripExtension(psFileName As String) As String

        Dim i As Integer
        Dim sStart As String
        i = Len(psFileName)

        If Len(psFileName) = 0 Then
            StripExtension = psFileName
            Exit Function
        End If

        ' The last three characters, upper-cased, are checked only when a dot comes just before
        ' them, so .SCN, .DWG, .DXF and .MJF are removed in any letter case. A non-empty name
        ' shorter than four characters makes Mid throw, because its start position must be at
        ' least 1.
        sStart = UCase(Mid(psFileName, i - 2, 3))
        If Mid(psFileName, i - 3, 1) = "." Then
            Select Case sStart
                Case "SCN"
                    StripExtension = Mid(psFileName, 1, i - 4)
                Case "DWG"
                    StripExtension = Mid(psFileName, 1, i - 4)
                Case "DXF"
                    StripExtension = Mid(psFileName, 1, i - 4)
                Case "MJF"
                    StripExtension = Mid(psFileName, 1, i - 4)
                Case Else
                    StripExtension = psFileName
            End Select
        Else
            StripExtension = psFileName

        End If

        ' This is applied whether or not the first step matched, so the directory and any
        ' remaining extension are always dropped. For example, "C:\p\Part.v2.dxf" first becomes
        ' "C:\p\Part.v2" and then "Part".
        StripExtension = System.IO.Path.GetFileNameWithoutExtension(StripExtension)

    End Function

    Public Function KillFile(psFileName As String) As Boolean

        ' Dir returns the file name when the file exists. If it does not, the function returns
        ' False, the Boolean default. This call restarts the shared Dir enumeration.
        If Dir(psFileName) <> "" Then
            Kill(psFileName)
            KillFile = True
        End If

    End Function


    'Checks a string for any characters other than A-Z, 0-9, '_' or '-'
    ' Returns True if string contains any invalid characters, false Otherwise
    Function HasSpecialCharacters(ByVal psString As String) As Boolean

        Dim i As Int16
        Dim OneChar As String
        For i = 1 To Len(psString)
            OneChar = Mid(psString, i, 1)
            ' Each character is upper-cased before the check, so lowercase letters count as valid
            ' here even though IsValidChar only upper-cases inputs longer than one character.
            If IsValidChar(UCase(OneChar)) = False Then
                HasSpecialCharacters = True
                ' Setting i past the end stops the loop at the first invalid character. An empty
                ' string returns False.
                i = Len(psString) + 5
            End If
        Next i

    End Function

    ''' <summary>
    ''' Only the first character is tested. It is upper-cased only when the input is longer than one
    ''' character, so IsAlpha("ab") is True but IsAlpha("a") is False. An empty string falls to Case
    ''' Else and returns False.
    ''' </summary>
    Function IsAlpha(ByVal psString As String) As Boolean

        Dim OneChar As String

        If Len(psString) > 1 Then
            OneChar = UCase(Mid(psString, 1, 1))
        Else
            OneChar = psString
        End If

        Select Case OneChar
            Case "A"
                IsAlpha = True
            Case "B"
                IsAlpha = True
            Case "C"
                IsAlpha = True
            Case "D"
                IsAlpha = True
            Case "E"
                IsAlpha = True
            Case "F"
                IsAlpha = True
            Case "G"
                IsAlpha = True
            Case "H"
                IsAlpha = True
            Case "I"
                IsAlpha = True
            Case "J"
                IsAlpha = True
            Case "K"
                IsAlpha = True
            Case "L"
                IsAlpha = True
            Case "M"
                IsAlpha = True
            Case "N"
                IsAlpha = True
            Case "O"
                IsAlpha = True
            Case "P"
                IsAlpha = True
            Case "Q"
                IsAlpha = True
            Case "R"
                IsAlpha = True
            Case "S"
                IsAlpha = True
            Case "T"
                IsAlpha = True
            Case "U"
                IsAlpha = True
            Case "V"
                IsAlpha = True
            Case "W"
                IsAlpha = True
            Case "X"
                IsAlpha = True
            Case "Y"
                IsAlpha = True
            Case "Z"
                IsAlpha = True
            Case Else
                IsAlpha = False
        End Select

    End Function

    ''' <summary>
    ''' Same first-character rule as IsAlpha, with the digits 0 to 9, the underscore and the hyphen
    ''' added to the accepted set. Empty input returns False.
    ''' </summary>
    Function IsValidChar(ByVal psString As String) As Boolean

        Dim OneChar As String

        If Len(psString) > 1 Then
            OneChar = UCase(Mid(psString, 1, 1))
        Else
            OneChar = psString
        End If

        Select Case OneChar
            Case "A"
                IsValidChar = True
            Case "B"
                IsValidChar = True
            Case "C"
                IsValidChar = True
            Case "D"
                IsValidChar = True
            Case "E"
                IsValidChar = True
            Case "F"
                IsValidChar = True
            Case "G"
                IsValidChar = True
            Case "H"
                IsValidChar = True
            Case "I"
                IsValidChar = True
            Case "J"
                IsValidChar = True
            Case "K"
                IsValidChar = True
            Case "L"
                IsValidChar = True
            Case "M"
                IsValidChar = True
            Case "N"
                IsValidChar = True
            Case "O"
                IsValidChar = True
            Case "P"
                IsValidChar = True
            Case "Q"
                IsValidChar = True
            Case "R"
                IsValidChar = True
            Case "S"
                IsValidChar = True
            Case "T"
                IsValidChar = True
            Case "U"
                IsValidChar = True
            Case "V"
                IsValidChar = True
            Case "W"
                IsValidChar = True
            Case "X"
                IsValidChar = True
            Case "Y"
                IsValidChar = True
            Case "Z"
                IsValidChar = True
            Case "1"
                IsValidChar = True
            Case "2"
                IsValidChar = True
            Case "3"
                IsValidChar = True
            Case "4"
                IsValidChar = True
            Case "5"
                IsValidChar = True
            Case "6"
                IsValidChar = True
            Case "7"
                IsValidChar = True
            Case "8"
                IsValidChar = True
            Case "9"
                IsValidChar = True
            Case "0"
                IsValidChar = True
            Case "_"
                IsValidChar = True
            Case "-"
                IsValidChar = True
            Case Else
                IsValidChar = False
        End Select

    End Function

    Public Function GetPartNameFromPath(ByVal psPath As String) As String

        Dim i As Integer
        Dim nLen As Integer
        Dim sTest As String
        Dim iPos As Integer
        nLen = Len(psPath)
        ' Finds the last backslash or colon and returns the text after it. "C:\Jobs\P1.dxf" gives
        ' "P1.dxf", and "C:P1" gives "P1". With neither character, iPos stays 0 and the whole
        ' string is returned. The requested length is one more than remains, and Mid simply stops
        ' at the end of the string.
        For i = nLen To 1 Step -1
            sTest = Mid(psPath, i, 1)
            If sTest = "\" Or sTest = ":" Then
                iPos = i
                Exit For
            End If
        Next i
        GetPartNameFromPath = Mid(psPath, iPos + 1, nLen - iPos + 1)

    End Function


    'Both the key and the value can be spaces (" ") EXCEPT
    'the string CANNOT be EMPTY i.e. "" (this is AutoCads Load button)
    Friend Function DoesKeyExist(ByVal psRegSection As clsGlobalEnums.RegType, psKey As String) As Boolean

        Dim RegFound As Boolean
        RegFound = False

        Dim Reg_Key As Microsoft.Win32.RegistryKey = Nothing
        Try

            ' Each hive is opened read-only with ExecuteKey rights, and the key counts as found
            ' when OpenSubKey returns an object. Any other enum value leaves through Exit
            ' Function. Finally still runs, and the result is the default False.
            Select Case psRegSection

                Case clsGlobalEnums.RegType.CLASSESROOT
                    'Open a subkey as read-only
                    Reg_Key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(psKey,
                        Microsoft.Win32.RegistryKeyPermissionCheck.Default,
                        System.Security.AccessControl.RegistryRights.ExecuteKey)

                    If Reg_Key Is Nothing Then
                        RegFound = False
                    Else
                        RegFound = True
                    End If
                Case clsGlobalEnums.RegType.CURRENTCONFIG
                    'Open a subkey as read-only
                    Reg_Key = Microsoft.Win32.Registry.CurrentConfig.OpenSubKey(psKey,
                        Microsoft.Win32.RegistryKeyPermissionCheck.Default,
                        System.Security.AccessControl.RegistryRights.ExecuteKey)

                    If Reg_Key Is Nothing Then
                        RegFound = False
                    Else
                        RegFound = True
                    End If

                Case clsGlobalEnums.RegType.CURRENTUSER
                    'Open a subkey as read-only
                    Reg_Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(psKey,
                        Microsoft.Win32.RegistryKeyPermissionCheck.Default,
                        System.Security.AccessControl.RegistryRights.ExecuteKey)

                    If Reg_Key Is Nothing Then
                        RegFound = False
                    Else
                        RegFound = True
                    End If
                Case clsGlobalEnums.RegType.LOCALMACHINE
                    'Open a subkey as read-only
                    Reg_Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(psKey,
                        Microsoft.Win32.RegistryKeyPermissionCheck.Default,
                        System.Security.AccessControl.RegistryRights.ExecuteKey)

                    If Reg_Key Is Nothing Then
                        RegFound = False
                    Else
                        RegFound = True
                    End If
                Case Else
                    Exit Function
            End Select

        Catch ex As Exception
            ' Errors such as denied access are shown to the user instead of being thrown. RegFound
            ' keeps its last value, which is False unless the open succeeded.
            MsgBox(MethodInfo.GetCurrentMethod.Name & _
                   " has thrown the following error: " & vbCrLf & ex.Message.ToString _
                   & vbCrLf & _
                   vbCrLf & "JalreMex may not operate properly on certain systems. Install will continue, however")
        Finally
            ' The key is only probed, so it is closed in every path, including the early exit and
            ' the error path.
            If Reg_Key IsNot Nothing Then Reg_Key.Close()
        End Try

        Return RegFound
    End Function

    Public Sub dMsgBox(ByVal psMessage As String)

        ' Messages appear only while the DeBuggerOn setting is True. Otherwise the call does
        ' nothing.
        If Me.DeBuggerOn = True Then
            MsgBox(psMessage)
        End If

    End Sub

    Public Function StartProcess(ByVal sProcName As String, ByVal sArgList As String, ByVal Wait As Boolean) As Boolean

        Try
            ' Disposing the Process object releases only its handle. A process started without
            ' waiting keeps running after this block.
            Using myProcess As New Process()
            Dim myProcessStartInfo As New ProcessStartInfo(sProcName, sArgList)

            myProcess.StartInfo = myProcessStartInfo
            myProcess.Start()
            If Wait = True Then
                myProcess.WaitForExit()
                ' When waiting, the method blocks until the child exits, then pauses another half
                ' second before returning.
                System.Threading.Thread.Sleep(500)
            End If
            ' Pumps pending Windows Forms messages so the calling UI can repaint.
            System.Windows.Forms.Application.DoEvents()
            End Using
            ' True means the process started. Any exception, such as a missing executable, returns
            ' False with no message.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function PadToDecimalPlaces(ByVal psValue As Decimal, psPlaces As Integer) As String

        'e.g. psValue = 4.000 & psPlaces = 2 returns 4.00
        Dim vRet As Decimal
        vRet = 0.0

        Try

            'First, round the decimal correctly
            vRet = Math.Round(psValue, psPlaces)

            'Second, convert the decimal to a string & split it at the decimal point
            Dim sValues() As String = vRet.ToString(System.Globalization.CultureInfo.InvariantCulture).Split(New Char() {"."})

            'Third check the length of the returned array
            If sValues.Length = 2 Then

                'We found a decimal point, so we need to loop through to add the correct number of places
                'But first, we check if the correct number of places are already there.  If they are we skope
                ' the next bit if it isn't we climb through it.

                If sValues(1).Length < psPlaces Then

                    ' Decimal keeps trailing zeros in its scale, so appending zeros and parsing
                    ' again fixes how many places ToString shows. For example, 4.5 with psPlaces 2
                    ' becomes "4.50" and then 4.50. An input of 4.000 rounds to 4.00, so the
                    ' length check skips this loop.
                    Do Until sValues(1).Length = psPlaces
                        sValues(1) &= "0"
                    Loop

                    'Ok, so here we hve a string value sValues0 which will be the value before
                    'the decimal point and sValues(1) which will be value after the decimal point.
                    ' the point will not be included as it has now become a string split character by
                    'The split function.
                    ' We now concatenate the two  sValues() and add in the decimal point.

                    vRet = Decimal.Parse(sValues(0).Trim & "." & sValues(1).Trim, System.Globalization.CultureInfo.InvariantCulture)

                End If

            Else

                'we must have a whole number only, so we need to add a decimal point and the correct number of places
                Dim sDps As String = ""
                Do Until sDps.Length = psPlaces
                    sDps &= "0"
                Loop

                ' A whole number such as 4 with psPlaces 2 becomes "4.00".
                vRet = Decimal.Parse(sValues(0).Trim & "." & sDps, System.Globalization.CultureInfo.InvariantCulture)

            End If

        Catch ex As Exception

            ' The error is reported and logged. The method then returns whatever vRet held at that
            ' point, which is 0 if rounding failed.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "",
                                                                     MethodInfo.GetCurrentMethod().DeclaringType.FullName,
                                                                     MethodInfo.GetCurrentMethod().Name,
                                                                     False, ""))

        End Try

        ' The Decimal is turned into the String result using the current culture, so the separator
        ' follows the machine's settings.
        Return vRet

    End Function

    Public Function DoesDriveFromPathExist(ByVal psPath As String) As Boolean

        DoesDriveFromPathExist = True

        ' GetPathRoot returns the drive or UNC share root, such as "C:\". For a relative path it
        ' returns "", and Directory.Exists("") is False.
        If System.IO.Directory.Exists(System.IO.Path.GetPathRoot(psPath)) Then
            DoesDriveFromPathExist = True
        Else
            DoesDriveFromPathExist = False
        End If


    End Function

    Public Function SetAsyncNestingStatus() As Boolean

        Dim RetVal As Boolean
        RetVal = True
        Try

            ' Ordering by part number or nesting in the cloud turns async nesting off. Ordering by
            ' material without the cloud turns it on. Any other cut order leaves AsyncNest as it
            ' was.
            If Me.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.PARTNUM Then
                Me.AlternativeNestEngineSettings.AsyncNest = False
            Else
                If Me.AlternativeNestEngineSettings.NestInCloud = True Then
                    Me.AlternativeNestEngineSettings.AsyncNest = False
                Else
                    If Me.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.MATERIAL And Me.AlternativeNestEngineSettings.NestInCloud = False Then
                        Me.AlternativeNestEngineSettings.AsyncNest = True
                    End If
                End If
            End If

        Catch ex As Exception
            ' False is returned only when an exception occurs, such as when
            ' AlternativeNestEngineSettings is Nothing.
            RetVal = False
        End Try

        Return RetVal

    End Function
    Public Function PurgeJobRunFlags() As Boolean

        Dim RetVal As Boolean = False
        Try

            ' JobRunFlags holds a file path. The method returns True when that file is absent or
            ' was deleted, and False if the delete throws, with no message shown.
            If IO.File.Exists(Me.JobRunFlags) Then
                IO.File.Delete(Me.JobRunFlags)
            End If

            RetVal = True

        Catch ex As Exception

        End Try

        Return RetVal


    End Function

    Public Function ReturnHashOfString(ByVal text As String) As String

        Dim hash = ""

        Try
            If Not String.IsNullOrEmpty(text) Then

                ' Hashes the UTF-8 bytes with SHA-256 and returns 64 uppercase hex characters,
                ' because BitConverter separates bytes with hyphens that are then removed. Null or
                ' empty text, or any error, returns "".
                Using sha As New System.Security.Cryptography.SHA256Managed()

                    Dim textData As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
                    Dim hashData As Byte() = sha.ComputeHash(textData)
                    hash = BitConverter.ToString(hashData).Replace("-", [String].Empty)
                End Using
            End If

        Catch ex As Exception

        End Try

        Return hash

    End Function

#End Region


End Class
