' String, path, file, registry, hashing, process and formatting helpers for clsSettings. Most of
' them work only on their arguments and return a value. dMsgBox reads DeBuggerOn;
' SetAsyncNestingStatus reads PartCutOrder and AlternativeNestEngineSettings.NestInCloud, then
' writes AsyncNest; PurgeJobRunFlags deletes the file named by JobRunFlags. HasSpecialCharacters
' tests each character through IsValidChar. Option Compare Text makes every "=" and Select Case
' string comparison here ignore case, so "a" matches Case "A".
Option Compare Text

Imports System.Reflection
Imports valtaVan


Partial Public Class clsSettings
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Variables"

#End Region 'Variables

#Region "Events"

#End Region 'Events

#Region "Setters/Getters Functions"

#End Region 'Setters/Getters Functions

#Region "Constructors"

#End Region 'Constructors

#Region "Methods"

#End Region 'Methods

#Region "Functions"

    ''' <summary>
    ''' Returns Nothing for every input; the argument is not read.
    ''' </summary>
    Public Function TemplateCheck(psTest As clsGlobalStructures.TemplatePartdata) As clsGlobalStructures.TemplatePartdata

        Return Nothing

    End Function

    'Remove path prefix from path and returns just the path.
    Public Function GetPath(ByVal psPath As String) As String
        Dim sPath As String
        Dim iPos As Short
        Dim iCount As Short

        With Me
            ' Scans backwards so the last backslash is the one found; setting iCount to 0 makes
            ' Next step past 1 and end the loop. With no backslash sPath is never set and Nothing
            ' is returned.
            For iCount = Len(psPath) To 1 Step -1
                If Mid(psPath, iCount, 1) = "\" Then
                    ' iPos counts the characters after the backslash, so the kept prefix ends with
                    ' it: "C:\A\B.txt" (length 10, backslash at 5) gives iPos 5 and "C:\A\".
                    iPos = Len(psPath) - iCount
                    sPath = Mid(psPath, 1, Len(psPath) - iPos)
                    iCount = 0
                End If
            Next iCount

            GetPath = sPath

        End With
    End Function

    'Pads a string to a specified length
    Public Function Paddit(ByRef InString As Object, ByRef PadLen As Integer)

        ' InString is ByRef, so when the caller passes a variable it is overwritten with the
        ' padded text as well as returned. Nothing and DBNull become "" before trimming.
        If InString Is Nothing Then InString = ""
        If IsDBNull(InString) Then InString = ""
        InString = InString.ToString.Trim
        Dim InLen As Integer = Len(InString)
        ' Right-pads with spaces or truncates after trimming: "  ab " with PadLen 4 becomes "ab
        ' ", and "abcdef" becomes "abcd".
        If InLen < PadLen Then
            Do While Len(InString) < PadLen
                InString = InString & " "
            Loop
        ElseIf InLen > PadLen Then
            InString = Mid(InString, 1, PadLen)
        End If
        Return InString

    End Function

    'Strips the extension off the file name has been added externally
    Public Function StripExt(ByVal psFileName As String) As String
        ' Keeps the directory and drops only the last extension: "C:\T\a.b.scn" becomes
        ' "C:\T\a.b".
        StripExt = IO.Path.Combine(IO.Path.GetDirectoryName(psFileName), IO.Path.GetFileNameWithoutExtension(psFileName))

    End Function

    'Remove ","   '"   and '
    Public Function StripBadChars(ByVal psString As String) As String
        Dim sTmp As String
        sTmp = ""
        If Len(psString) > 0 Then
            sTmp = psString

            ' Each quote, apostrophe or comma becomes one space, so the length is unchanged. An
            ' empty or Nothing input gives "".
            sTmp = Replace(sTmp, """", " ")
            sTmp = Replace(sTmp, "'", " ")
            sTmp = Replace(sTmp, ",", " ")
        Else
            sTmp = ""
        End If
        StripBadChars = sTmp
        Exit Function

    End Function

    '************************
    'DESCRIPTION:
    '  Remove extension of ".SCN",".DWG",".DXF" or ".MJF" from file name passed in and returns the name without its path
    '  E.G  IN - C:\TEST\TEST.SCN  OUT - TEST
    Public Function StripExtension(ByVal psFileName As String) As String
        Dim iLen As Integer
        Dim sTemp As String
        Dim sLast3 As String
        Dim sNameReturned As String

        iLen = 0
        sTemp = ""
        iLen = Len(psFileName)
        ' Non-empty names need at least four characters, because Mid is given start positions
        ' iLen-2 and iLen-3, which must be at least 1.
        If Len(psFileName) = 0 Then
            Return psFileName
        End If
        sLast3 = UCase(Mid(psFileName, iLen - 2, 3))
        ' A listed extension is cut only when a dot sits right before the last three characters;
        ' UCase plus text comparison make ".dwg" match too.
        If Mid$(psFileName, iLen - 3, 1) = "." Then
            Select Case sLast3
                Case "SCN"
                    sNameReturned = Mid$(psFileName, 1, iLen - 4)
                Case "DWG"
                    sNameReturned = Mid$(psFileName, 1, iLen - 4)
                Case "DXF"
                    sNameReturned = Mid$(psFileName, 1, iLen - 4)
                Case "MJF"
                    sNameReturned = Mid$(psFileName, 1, iLen - 4)
                Case Else
                    sNameReturned = psFileName
            End Select
        Else
            sNameReturned = psFileName
        End If
        ' GetFileNameWithoutExtension then drops the path and one more extension, so
        ' "C:\TEST\TEST.SCN" gives "TEST", "A.B.DWG" gives "A", and "C:\X\A.TXT" still gives "A".
        sNameReturned = System.IO.Path.GetFileNameWithoutExtension(sNameReturned.ToString)
        Return sNameReturned

    End Function

    Public Function KillFile(ByVal psFileName As String) As Boolean
        'Kill file if it exists.  Otherwise do nothing
        If Dir$(psFileName) = "" Then
            Exit Function
        End If
        Kill(psFileName)
        KillFile = True

    End Function

    Public Function HasSpecialCharacters(ByVal psString As String) As Boolean
        'This function checks for special characters within the
        'part program name as they could prove caus the RouterCIM
        'program to crash.  Add any special characters that could
        'prove problematic to the IsValidChar() routine.

        Dim iLetter As Short
        Dim sLetter As String
        Dim sString As String

        sString = psString

        ' Upper-cases each character and stops at the first one IsValidChar rejects; setting
        ' iLetter past the end ends the loop. Spaces and dots count as special, so "PART 1.A"
        ' gives True, while an empty string gives False.
        For iLetter = 1 To Len(sString)
            sLetter = Mid(sString, iLetter, 1)

            If IsValidChar(UCase(sLetter)) = False Then 'If not a valid character
                HasSpecialCharacters = True
                iLetter = Len(sString) + 5     '(Leave for loop)
            End If
        Next iLetter

    End Function

    Public Function IsAlpha(ByVal psString As String) As Boolean
        Dim sLetter As String
        ' Only the first character is tested. A single character skips UCase, but Option Compare
        ' Text still matches lower case, and "" gives False.
        If Len(psString) > 1 Then
            sLetter = UCase(Mid(psString, 1, 1))
        Else
            sLetter = psString
        End If
        Select Case sLetter
            Case "A"
                Return True
            Case "B"
                Return True
            Case "C"
                Return True
            Case "D"
                Return True
            Case "E"
                Return True
            Case "F"
                Return True
            Case "G"
                Return True
            Case "H"
                Return True
            Case "I"
                Return True
            Case "J"
                Return True
            Case "K"
                Return True
            Case "L"
                Return True
            Case "M"
                Return True
            Case "N"
                Return True
            Case "O"
                Return True
            Case "P"
                Return True
            Case "Q"
                Return True
            Case "R"
                Return True
            Case "S"
                Return True
            Case "T"
                Return True
            Case "U"
                Return True
            Case "V"
                Return True
            Case "W"
                Return True
            Case "X"
                Return True
            Case "Y"
                Return True
            Case "Z"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsValidChar(ByVal psString As String) As Boolean
        Dim sLetter As String
        ' Same first-character rule as IsAlpha; letters, digits, underscore and hyphen pass.
        If Len(psString) > 1 Then
            sLetter = UCase(Mid(psString, 1, 1))
        Else
            sLetter = psString
        End If
        Select Case sLetter
            Case "A"
                Return True
            Case "B"
                Return True
            Case "C"
                Return True
            Case "D"
                Return True
            Case "E"
                Return True
            Case "F"
                Return True
            Case "G"
                Return True
            Case "H"
                Return True
            Case "I"
                Return True
            Case "J"
                Return True
            Case "K"
                Return True
            Case "L"
                Return True
            Case "M"
                Return True
            Case "N"
                Return True
            Case "O"
                Return True
            Case "P"
                Return True
            Case "Q"
                Return True
            Case "R"
                Return True
            Case "S"
                Return True
            Case "T"
                Return True
            Case "U"
                Return True
            Case "V"
                Return True
            Case "W"
                Return True
            Case "X"
                Return True
            Case "Y"
                Return True
            Case "Z"
                Return True
            Case "1"
                Return True
            Case "2"
                Return True
            Case "3"
                Return True
            Case "4"
                Return True
            Case "5"
                Return True
            Case "6"
                Return True
            Case "7"
                Return True
            Case "8"
                Return True
            Case "9"
                Return True
            Case "0"
                Return True
            Case "_"
                Return True
            Case "-"
                Return True
            Case Else
                Return False
        End Select
    End Function

    'This function returns the part name from the path passed to the function
    Public Function GetPartNameFromPath(ByVal psPath As String) As String
        Dim iLen As Integer
        Dim iChr As Integer
        Dim sLetter As String
        iLen = Len(psPath)
        Dim iFoundStart As Integer
        ' Takes whatever follows the last backslash or colon: "C:\J\P1.dwg" gives "P1.dwg" and
        ' "C:P1" gives "P1". With neither, iFoundStart stays 0 and the whole string returns.
        For iChr = iLen To 1 Step -1
            sLetter = Mid(psPath, iChr, 1)
            If sLetter = "\" Or sLetter = ":" Then
                iFoundStart = iChr
                Exit For
            End If
        Next
        ' The length asked for is one more than remains, which Mid clips to the end of the string.
        Return Mid(psPath, iFoundStart + 1, (iLen - iFoundStart) + 1)

    End Function

    Friend Function DoesKeyExist(ByVal psRegSection As bsGlobals.RegType, ByVal psKey As String) As Boolean
        DoesKeyExist = False

        Dim regSection As Microsoft.Win32.RegistryKey
        Dim Reg_Key As Microsoft.Win32.RegistryKey = Nothing

        Try

            ' Chooses the hive from the enum and opens the subkey read-only with ExecuteKey
            ' rights; a non-Nothing handle means the key exists. Enum values not listed fall
            ' through and return False.
            Select Case psRegSection
                Case bsGlobals.RegType.CLASSESROOT
                    regSection = Microsoft.Win32.Registry.ClassesRoot


                    Reg_Key = regSection.OpenSubKey(psKey, False, System.Security.AccessControl.RegistryRights.ExecuteKey)
                    If Reg_Key Is Nothing Then
                        DoesKeyExist = False
                    Else
                        DoesKeyExist = True
                    End If
                Case bsGlobals.RegType.CURRENTCONFIG
                    regSection = Microsoft.Win32.Registry.CurrentConfig

                    Reg_Key = regSection.OpenSubKey(psKey, False, System.Security.AccessControl.RegistryRights.ExecuteKey)
                    If Reg_Key Is Nothing Then
                        DoesKeyExist = False
                    Else
                        DoesKeyExist = True
                    End If
                Case bsGlobals.RegType.CURRENTUSER
                    regSection = Microsoft.Win32.Registry.CurrentUser


                    Reg_Key = regSection.OpenSubKey(psKey, False, System.Security.AccessControl.RegistryRights.ExecuteKey)
                    If Reg_Key Is Nothing Then
                        DoesKeyExist = False
                    Else
                        DoesKeyExist = True
                    End If
                Case bsGlobals.RegType.LOCALMACHINE
                    regSection = Microsoft.Win32.Registry.LocalMachine


                    Reg_Key = regSection.OpenSubKey(psKey, False, System.Security.AccessControl.RegistryRights.ExecuteKey)
                    If Reg_Key Is Nothing Then
                        DoesKeyExist = False
                    Else
                        DoesKeyExist = True
                    End If
            End Select
        Catch ex As Exception
            ' Any exception, such as a permission failure from OpenSubKey, shows a message box and
            ' returns False.
            Dim logError As MsgBoxResult = MsgBox(MethodBase.GetCurrentMethod.Name & " has thrown the following error: " & Environment.NewLine & ex.Message.ToString & Environment.NewLine & Environment.NewLine &
                    "Router-CIM may not operate properly on certain systems. Install will continue, however")

        Finally
            ' Closes the handle whichever branch ran, including after an error.
            If Reg_Key IsNot Nothing Then Reg_Key.Close()
        End Try

    End Function

    Public Sub dMsgBox(ByVal psMessage As String)

        ' Shows the message only while DeBuggerOn is True.
        If DeBuggerOn Then MsgBox(psMessage)
    End Sub

    Public Function ReturnHashOfString(ByVal text As String) As String
        Dim HashString As String = ""
        Try
            ' SHA256 is disposable by inheritance.
            If Not String.IsNullOrEmpty(text) Then
                Using sha256 As Security.Cryptography.SHA256Managed = New Security.Cryptography.SHA256Managed()
                    Dim textBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
                    ' Hashes the UTF-8 bytes with SHA-256; BitConverter writes upper-case hex
                    ' pairs joined by dashes, so removing the dashes leaves 64 hex characters.
                    HashString = BitConverter.ToString(sha256.ComputeHash(textBytes)).Replace("-", String.Empty)
                End Using
            End If
        Catch

        End Try

        Return HashString

    End Function

    Public Function StartProcess(ByVal sProcName As String, ByVal sArgList As String, Wait As Boolean) As Boolean

        Dim prcs As System.Diagnostics.Process = Nothing
        Dim prcinfo As ProcessStartInfo

        Try
            prcs = New System.Diagnostics.Process
            prcinfo = New ProcessStartInfo(sProcName, sArgList)
            prcs.StartInfo = prcinfo
            prcs.Start()
            ' With Wait the call blocks until the process exits, plus half a second; without it
            ' the method returns straight after launch.
            If Wait Then
                prcs.WaitForExit()
                System.Threading.Thread.Sleep(500)
            End If
            ' Lets the Windows Forms message loop handle pending messages before returning.
            System.Windows.Forms.Application.DoEvents()
            Return True

        Catch ex As Exception
            ' False only when creating or starting the process throws.
            Return False
        Finally
            ' Disposing the Process object releases its handle; it does not stop the started
            ' program.
            If prcs IsNot Nothing Then prcs.Dispose()
        End Try
    End Function

    Public Function PadToDecimalPlaces(ByVal psValue As Decimal, ByVal psPlaces As Integer) As String
        Dim value As Decimal = 0.00
        Try
            ' Math.Round on Decimal rounds halves to even: 2.345 at 2 places gives 2.34. Places
            ' outside 0 to 28 throw; the error is reported and the initial zero is returned.
            value = Math.Round(psValue, psPlaces)
            Dim decimaParts() As String = value.ToString(System.Globalization.CultureInfo.InvariantCulture).Split(".")

            If decimaParts.Length = 2 Then
                If decimaParts(1).Length < psPlaces Then
                    ' Appends zeros to the fraction and reparses; Decimal keeps trailing zeros in
                    ' its scale, so 1.5 at 2 places becomes 1.50.
                    Do While decimaParts(1).Length <> psPlaces

                        decimaParts(1) += "0"
                    Loop
                    value = Decimal.Parse(decimaParts(0).Trim & "." & decimaParts(1).Trim, System.Globalization.CultureInfo.InvariantCulture)

                End If
            Else
                ' A whole number has no fractional part after the split, so psPlaces zeros are
                ' built: 7 at 2 places becomes 7.00.
                Dim newDecPart As String = ""
                Do While newDecPart.Length <> psPlaces
                    newDecPart += "0"
                Loop
                value = Decimal.Parse(decimaParts(0).Trim & "." & newDecPart, System.Globalization.CultureInfo.InvariantCulture)
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name))
        End Try
        ' The Decimal becomes the String result through VB's implicit conversion, not the
        ' invariant culture used above.
        Return value
    End Function

    Public Function DoesDriveFromPathExist(ByVal psPath As String) As Boolean
        Dim returnValue As Boolean = True
        ' GetPathRoot gives "C:\" for "C:\x\y" and "" for a relative path, which Directory.Exists
        ' treats as missing, so False.
        If (System.IO.Directory.Exists(IO.Path.GetPathRoot(psPath))) Then
            returnValue = True
        Else
            returnValue = False
        End If

        Return returnValue

    End Function

    Public Function SetAsyncNestingStatus() As Boolean
        Dim returnValue As Boolean = True
        Try
            'AsyncNest based on PartCutOrder (NestingEngineOption determines where the nesting will be done (Cloud/Onprem)
            If PartCutOrder = bsGlobals.PartCutOrderEnum.CUT_ORDER_NONE Then
                AlternativeNestEngineSettings.AsyncNest = False
            ElseIf AlternativeNestEngineSettings.NestInCloud = True Then
                AlternativeNestEngineSettings.AsyncNest = False
            ElseIf PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL And AlternativeNestEngineSettings.NestInCloud = False Then
                AlternativeNestEngineSettings.AsyncNest = True
            End If
        Catch ex As Exception
            ' False only when an exception is thrown; otherwise True even if AsyncNest was not
            ' changed.
            returnValue = False
        End Try

        Return returnValue

    End Function

    Public Function PurgeJobRunFlags() As Boolean
        Dim returnValue As Boolean = False
        Try
            ' we need to make sure the job runflags are clean before we start.
            If IO.File.Exists(JobRunFlags) Then
                IO.File.Delete(JobRunFlags)
            End If
            returnValue = True
        Catch ex As Exception

        End Try

        Return returnValue

    End Function

#End Region 'Functions

End Class
