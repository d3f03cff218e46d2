' Collects shared routines for processes named acad, rccad and rcimautomation, covering
' terminating them by name or ID and finding their IDs. It also checks that a directory is
' writable, turns mapped-drive paths into UNC form, deletes files with retries, and converts
' letters to zero-based indexes. Process routines scan Process.GetProcesses and compare lowercased
' process names. GetACADProcessID also records the found ID in bsAppProperties.nACADProcessID.
' DoesDirExist relies on DeleteFileWithRetries to remove its probe file. Errors and notices go
' through the module-level objGlobalEventHandler.
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.IO
Imports cimGlobalErrorHandler.clsEventLogging
Imports System.Threading
Imports System.ServiceProcess
Imports System.Reflection


''' <summary>
''' This object contains global variables that will be default to each object class.
''' Default methods for inheritance of other app specific global routine objects
''' </summary>
Public Class clsGlobalRoutineRepository

#Region "Global System variables"

    ''' <summary>
    ''' With bSpawned True, the acad or rccad process whose ID equals nProcessID is killed. With
    ''' bSpawned False, the first such process with a different ID is killed, leaving nProcessID
    ''' alive. Exit For means at most one process dies per call.
    ''' </summary>
    Public Sub KillAcadByProcessID(ByVal nProcessID As Integer, ByVal bSpawned As Boolean)
        'Note this is where we will kill a process and then the Parent program will spawn another if it is paried with one
        Dim keepTrying As Boolean = True
        Dim myLoopCounter As Integer = 50

        ' The retry rule matches KillProcessID: an exception restarts the scan, for up to 50
        ' attempts 200 ms apart, and a clean pass ends the loop whether or not anything was
        ' killed.
        Do While (keepTrying)
            Try
                Dim myProcesses() As Process = Process.GetProcesses()

                For Each p As Process In myProcesses
                    If p.ProcessName.ToLower = "acad" Or p.ProcessName.ToLower = "rccad" Then
                        If bSpawned Then
                            If p.Id = nProcessID Then
                                p.Kill()
                                Exit For
                            Else
                                'do nothing
                            End If
                        Else
                            If p.Id <> nProcessID Then
                                p.Kill()
                                Exit For
                            Else
                                'do nothing
                            End If
                        End If
                    End If
                Next
                keepTrying = False
            Catch ex As Exception
                myLoopCounter = myLoopCounter - 1
                If myLoopCounter = 0 Then
                    keepTrying = False
                Else
                    Threading.Thread.Sleep(200)
                End If
            End Try
        Loop
    End Sub
    ''' <summary>
    ''' Kills every acad and rccad process, ignoring a failure on one process so the rest are still
    ''' attempted.
    ''' </summary>
    Public Function KillAllACADs()
        For Each p As Process In Process.GetProcesses()
            If p.ProcessName.ToLower = "acad" Or p.ProcessName.ToLower = "rccad" Then
                Try
                    p.Kill()
                Catch ex As Exception

                End Try

            End If
        Next
    End Function

    ''' <summary>
    ''' Follows the same pattern as KillAllACADs for rccad and rcimautomation, so rccad is covered
    ''' by both routines.
    ''' </summary>
    Public Function KillAutomation()
        For Each p As Process In Process.GetProcesses()
            If p.ProcessName.ToLower = "rccad" Or p.ProcessName.ToLower = "rcimautomation" Then
                Try
                    p.Kill()
                Catch ex As Exception

                End Try

            End If
        Next
    End Function

    ''' <summary>
    ''' Returns True on the first rccad or rcimautomation process found, which is the same set that
    ''' KillAutomation terminates.
    ''' </summary>
    Public Function IsAutomationAlive() As Boolean
        For Each p As Process In Process.GetProcesses()
            If p.ProcessName.ToLower = "rccad" Or p.ProcessName.ToLower = "rcimautomation" Then
                Return True
            End If
        Next
        Return False
    End Function


    Public Function SetWCFStatus(ByVal psStatus As WCFSTATUS)
        ''''''''''''''''''''''''''''''''''''''''''
        'SET THE WCFSTATUS BASED ON THE ENUM

        Select Case psStatus
            Case WCFSTATUS.OPEN

            Case WCFSTATUS.CLOSING

            Case WCFSTATUS.CLOSED

            Case Else

        End Select
    End Function


#End Region

#Region "CIMObjects"

    ''' <summary>
    ''' UNDEFINED is 3 here but 4 in JobTypeEnumBasic, where EITHER takes 3. Converting between the
    ''' two enums by numeric value therefore maps UNDEFINED to EITHER.
    ''' </summary>
    Public Enum JobTypeEnum As Integer
        BOTH = 0
        ZALRELIO = 1
        SCIM = 2
        UNDEFINED = 3
    End Enum
    Public Enum JobTypeEnumBasic As Integer
        BOTH = 0
        ZALRELIO = 1
        SCIM = 2
        EITHER = 3
        UNDEFINED = 4

    End Enum
    Public Enum ExistState As Integer
        exist = 0
        notExist = 1
        inaccessible = 2
    End Enum
    Public Enum WCFSTATUS
        OPEN = 0
        CLOSING = 1
        CLOSED = 2
    End Enum


#End Region

#Region "RCCADINFO routines"
    ''' <summary>
    ''' Returns a fixed text rather than reading it from assembly metadata.
    ''' </summary>
    Public Function ReturnApplicationNameAndBuildVersion() As String

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This is the One time update needed for AutoCIM Small
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ReturnApplicationNameAndBuildVersion = "AutoCIM 2016"
    End Function


    ''' <summary>
    ''' Get the CurrentAcadProcessID if maybe hunt one down if the process ID <> 1
    ''' </summary>
    ''' <param name="CurrentAcadProcessID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetACADProcessID(Optional ByVal CurrentAcadProcessID As Integer = -1) As Integer
        ' Stays 0 when no acad or rccad process other than CurrentAcadProcessID exists, or when
        ' enumeration throws.
        Dim nProcessID As Integer = 0

        Try


            Process.GetProcesses()

            ' Display information about all processes.
            For Each p As Process In Process.GetProcesses()
                If p.ProcessName.ToLower = "acad" Or p.ProcessName.ToLower = "rccad" Then
                    ' With the default -1, every match qualifies because process IDs are not
                    ' negative, so the first acad or rccad in enumeration order is taken. Passing
                    ' a known ID hunts for a different instance.
                    If p.Id <> CurrentAcadProcessID Then

                        ' The ID is stored in bsAppProperties.nACADProcessID as well as returned,
                        ' so both hold the same value after a match.
                        bsAppProperties.nACADProcessID = p.Id
                        nProcessID = CInt(bsAppProperties.nACADProcessID)

                        Exit For
                    End If
                End If

            Next
        Catch ex As Exception
            ' RecordExceptionInfo formats the exception once, and that text is passed on to the
            ' event log entry.
            Dim sResult As String = objGlobalEventHandler.RecordExceptionInfo(ex, "AutoCIMCore", System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception("AutoCIMCore", System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, sResult)
        End Try
        Return nProcessID

    End Function

#End Region


#Region "File Access and Directory Stuff"

    ''' <summary>
    ''' Existence alone is not enough here. The check writes and deletes a probe file, so a
    ''' directory that exists but cannot be written to also returns False.
    ''' </summary>
    Public Function DoesDirExist(ByVal name As String) As Boolean
        Dim myReturn As Boolean = True
        Dim vDirInfo As DirectoryInfo = New DirectoryInfo(name)

        ' One trailing backslash is stripped so the probe path has no doubled separator, for
        ' example "C:\Data\" becomes "C:\Data" and the probe is "C:\Data\" followed by a new GUID
        ' and ".txt".
        Dim myLength = name.Length
        Dim lastChar As String = name.Substring(myLength - 1, 1)
        If lastChar = "\" Then
            name = name.Substring(0, myLength - 1)
        End If


        Try

            Dim TestFileName As String = name & "\" & System.Guid.NewGuid().ToString & ".txt"

            Using oWrite As System.IO.StreamWriter = New System.IO.StreamWriter(TestFileName)
                oWrite.Write("One ")
            End Using
            ' Only the write decides the result, since the delete's return value is not checked.
            ' With these arguments the delete may take up to 200 tries 200 ms apart.
            DeleteFileWithRetries(TestFileName, 200, 200)

        Catch ex As Exception
            myReturn = False

        End Try

        Return myReturn
    End Function


    ''' <summary>
    ''' This ANSI entry point takes a drive name such as "Z:" and fills lpszRemoteName with the
    ''' remote share name. cbRemoteName gives the buffer size, and a return of 0 means success.
    ''' </summary>
    Public Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" _
      (ByVal lpszLocalName As String,
       ByVal lpszRemoteName As String,
       ByRef cbRemoteName As Integer) As Integer

    Public Function GetUNCPath(ByVal sFilePath As String) As String
        Dim UNCPath As String = ""
        Dim DriveType As Integer
        Dim driveList As DriveInfo() = DriveInfo.GetDrives()
        Dim drive As DriveInfo
        Dim ll As Integer
        Dim LocalDriveChar As String
        Dim RemoteDrive As String
        Dim myStrBuffer As New Text.StringBuilder
        Dim myAllDrives As String = ""
        Try


            For i As Integer = 0 To driveList.Count - 1
                myAllDrives = myAllDrives & driveList(i).Name & " "
            Next

            'CHECK TO SEE IF IT IS ALREADY A UNC PATH
            If sFilePath.StartsWith("\\") = True Then
                GetUNCPath = sFilePath
                Exit Function
            End If


            ' A 160-character space-filled string serves as the output buffer for
            ' WNetGetConnection, and its length is passed as the capacity.
            RemoteDrive = Space(160)
            If sFilePath Is Nothing Then
                GetUNCPath = ""
                Exit Function
            End If
            If sFilePath.Length < 3 Then
                GetUNCPath = sFilePath
                Exit Function
            End If
            ' The first three characters are uppercased, so "z:\proj" gives "Z:\", matching the
            ' DriveInfo.Name format. A drive not in the list leaves DriveType at 0, and the path
            ' is returned unchanged.
            LocalDriveChar = sFilePath.Substring(0, 3).ToUpper
            'CALCULATE THE DRIVE TYPE TO SEE IF IT IS LOCAL OR REMOTE
            For Each drive In driveList

                If drive.Name = LocalDriveChar Then
                    DriveType = drive.DriveType
                    Exit For
                End If
            Next

            'load the UNC path of the Pathfile if it is Remote
            If DriveType = IO.DriveType.Network Then
                ' WNetGetConnection takes the drive without the backslash, for example "Z:".
                Dim sFilePathLetter As String = sFilePath.Substring(0, 2)
                Dim ii As Integer = RemoteDrive.Length
                ll = WNetGetConnection(sFilePathLetter, RemoteDrive, ii)
                If ll = 0 Then
                    RemoteDrive = RemoteDrive.Trim
                    ii = RemoteDrive.Length - 1

                    ' Characters are copied up to the first NUL the API wrote, and then the
                    ' original path after the drive letter and colon is appended. With Z: mapped
                    ' to \\srv\share, "Z:\proj\a.dwg" becomes "\\srv\share\proj\a.dwg".
                    For ll = 0 To ii
                        Dim c As Char = RemoteDrive.Chars(ll)

                        If Asc(c) <= 0 Then
                            Exit For
                        End If

                        myStrBuffer.Append(c)

                    Next ll
                    myStrBuffer.Append(sFilePath.Substring(2))

                    UNCPath = myStrBuffer.ToString
                Else
                    ' On API failure a message box is shown and UNCPath stays empty, so the
                    ' function returns an empty string.
                    MsgBox("Cannot Retrieve UNC path", MsgBoxStyle.Critical, "")
                End If
            Else
                GetUNCPath = sFilePath
                Exit Function
            End If
            GetUNCPath = UNCPath
        Catch ex As Exception
            ' Any exception falls back to returning the input path unchanged.
            GetUNCPath = sFilePath
        End Try

    End Function


    ''' <summary>
    ''' Returns False at once if the file does not exist, so a missing file is not reported as
    ''' deleted.
    ''' </summary>
    Public Function DeleteFileWithRetries(ByVal sFileName As String, ByVal nRetryCount As Integer, ByVal nSleepInterval As Integer) As Boolean
        Dim Ret As Boolean = False
        If bsAppProperties.MyComputer.FileSystem.FileExists(sFileName) = True Then
            Dim bDone As Boolean = False
            Dim nCtr As Integer = 0
            'Catch the errno=6 in VB.Net line no= 950 the handle is invalid
            While (Not bDone)

                Try
                    bsAppProperties.MyComputer.FileSystem.DeleteFile(sFileName)
                    Ret = True
                    bDone = True
                Catch ex As Exception
                    nCtr += 1
                    ' nRetryCount counts attempts, not extra retries: a count of 1 or less allows
                    ' a single try, and 200 allows up to 200 tries.
                    If nCtr >= nRetryCount Then
                        bDone = True
                    End If
                End Try

                ' The sleep runs after every attempt, including a successful one, so even a
                ' first-try delete waits nSleepInterval milliseconds.
                Threading.Thread.Sleep(nSleepInterval)

            End While
        End If

        Return Ret

    End Function


#End Region

#Region "Global Messaging"
    Public Sub PostGeneralNotification(ByVal sMessage As String)
        objGlobalEventHandler.EventLog_ACIM_Post_Notification(sMessage)
    End Sub
#End Region

#Region "Array Ordinal lookup by letter"
    ''' <summary>
    ''' Write via programming the value of alphabet from char A-Z = 0-25
    ''' We relay on the ASCII table for this translation
    ''' </summary>
    ''' <param name="sConvertString"></param>
    ''' <returns>Returns the zero-based index of the letter; for a string longer than one character
    ''' the second character is used and the index is offset by 26.</returns>
    ''' <remarks></remarks>
    Public Function ReturnASCIIValue(ByVal sConvertString As String) As Integer
        Dim TargetIndex As Integer = -1


        ' Only the first character of one-letter input, or the second character of longer input,
        ' is read. "C" gives 67 - 65 = 2, "AB" gives 66 - 65 + 26 = 27, and any characters after
        ' the second are ignored.
        If sConvertString.Length > 1 Then
            ''THen assume it has a leter with the number IN sX11 or whatever
            TargetIndex = (Asc(sConvertString(1))) - (Asc("A")) + 26
        Else
            ''Assume it is just a letter value
            TargetIndex = (Asc(sConvertString)) - (Asc("A"))

        End If


        Return TargetIndex
    End Function
#End Region

End Class
