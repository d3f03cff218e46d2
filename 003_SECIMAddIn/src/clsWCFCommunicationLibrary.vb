' Starts the CAD application and connects to it through a ServiceWire named-pipe client, then
' forwards commands, variable access and window control to the remote proxy. The constructor runs
' the whole setup in order. It writes a fresh GUID flag file, resolves an executable path from the
' settings or from a Program Files search, and launches the process with a startup script. It then
' blocks, calling ConnectToWCFTransmitter every two seconds until contact succeeds or the user
' gives up. Each attempt replaces the pipe client through ReInitPipeFactory and DisposePipeClient,
' so the proxy methods depend on a client that the constructor built. With NoWCF set, the
' constructor starts no process and several methods return early.
Imports System.Reflection
Imports System.Threading
Imports System.IO.MemoryMappedFiles
Imports scWCFCommonIntf
Imports System.Diagnostics
Imports System.Timers

Public Class clsWCFCommunicationLibrary

    Private WithEvents tmWCFTimer As New System.Windows.Forms.Timer
    Private nConnectionAttempts As Integer = 0
    Private bHasConnected As Boolean = False
    ''' <summary>
    ''' Per-instance settings that every method reads: the constructor rewrites its path fields, and
    ''' CreateWCFStartUpFlag stores the pipe channel GUID in it.
    ''' </summary>
    Private WCFSettings As New clsCommonSettings
    Private Const MODULE_NAME As String = "clsWCFCommunicationLibrary"
    Private Const FILE_NAME As String = "clsWCFCommunicationLibrary"
    ''' <summary>
    ''' Stays Nothing until ReInitPipeFactory builds a client, and DisposePipeClient resets it to
    ''' Nothing.
    ''' </summary>
    Private objAutoCADWCFInterface As ServiceWire.NamedPipes.NpClient(Of interSCIM__AutoCad_WCF_API)
    ''' <summary>
    ''' Started by ConnectToWCFTransmitter after contact succeeds; a System.Timers timer raises
    ''' Elapsed on a thread-pool thread, not on the UI thread.
    ''' </summary>
    Private WithEvents tmHeartBeat As New System.Timers.Timer
    Private nHeartBeatCount As Double = 0
    ''' <summary>
    ''' Holds preload.scr, which the constructor passes to the launched process; the path contains
    ''' spaces, so it is quoted there.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"

    Public Sub New()
        Dim sProc = System.Reflection.MethodBase.GetCurrentMethod.Name
        dMsgBox("Before CreateWCFStartUpFlag")
        Call CreateWCFStartUpFlag()
        dMsgBox("Before CreateWCFStartUpFlag")
        ' Read before the fallback checks, so the later debug message shows the configured path,
        ' not the one finally chosen.
        Dim sCurrentACADFileName As String = WCFSettings.CurrentAcadPath

        If WCFSettings.NoWCF = True Then
            Exit Sub
        End If
        ' Falls back through ACAD3, then ACAD2, then ACAD1 and takes the first that exists; if
        ' none exists, CurrentAcadPath is unchanged and the search below runs.
        If Not My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) Then
            If My.Computer.FileSystem.FileExists(WCFSettings.ACAD3) Then
                WCFSettings.CurrentAcadPath = WCFSettings.ACAD3
            Else
                If My.Computer.FileSystem.FileExists(WCFSettings.ACAD2) Then
                    WCFSettings.CurrentAcadPath = WCFSettings.ACAD2
                Else
                    If My.Computer.FileSystem.FileExists(WCFSettings.ACAD1) Then
                        WCFSettings.CurrentAcadPath = WCFSettings.ACAD1
                    End If
                End If
            End If
        End If
        Dim sAutoCADPathList As New List(Of String)
        dMsgBox(sCurrentACADFileName)
        Try
            dMsgBox("Block ID 1")
            ' Searches every subfolder of a vendor folder under Program Files for each name
            ' pattern in AutocadFileNames. A missing folder throws, and the error goes to this
            ' block's handler with the path unchanged.
            If Not My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) Then
                dMsgBox("CurrentAcadPath does not exist")
                For Each file In WCFSettings.AutocadFileNames
                    For Each foundFile In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Autodesk", FileIO.SearchOption.SearchAllSubDirectories, file)
                        sAutoCADPathList.Add(foundFile)
                    Next
                Next

                If sAutoCADPathList.Count > 0 Then
                    ' Only the first match is used, so the order of the patterns and of the
                    ' GetFiles results decides it. The path is also stored in ACAD3, ACAD2 or
                    ' ACAD1, depending on which of three marker strings it contains, checked in
                    ' that order; a path matching none of them still becomes CurrentAcadPath.
                    Dim sFoundPath As String = sAutoCADPathList(0)
                    If sFoundPath.Contains("2025") Then
                        WCFSettings.ACAD3 = sFoundPath
                    ElseIf sFoundPath.Contains("2024") Then
                        WCFSettings.ACAD2 = sFoundPath

                    ElseIf sFoundPath.Contains("2023") Then
                        WCFSettings.ACAD1 = sFoundPath
                    End If
                    WCFSettings.CurrentAcadPath = sFoundPath
                End If
            End If
        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message
            Dim sErrorData As String = ""
            MsgBox("An exception has occured in " + sProc +
                   " in block ID 1. The reported exception details are: " + vbCrLf + sErrorMessage)
        End Try
        ' Each block has its own handler, so a failed search still lets the launch and connection
        ' steps run.
        Try
            dMsgBox("Block ID 2")
            If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) Then
                ' Passes the /b switch with the quoted preload.scr path, then /nologo. The process
                ' is not awaited, so the polling loop below has to cover its startup time.
                Process.Start(WCFSettings.CurrentAcadPath, " /b " + """" + AppFolder + "preload.scr" + """" + " /nologo")
            Else
                dMsgBox("CurrentAcadPath does not exist")
            End If
        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message
            Dim sErrorData As String = ""
            MsgBox("An exception has occured in " + sProc +
                   " in block ID 2. The reported exception details are: " + vbCrLf + sErrorMessage)
        End Try
        Try
            dMsgBox("Block ID 3")
            Dim nAttempts As Integer = 0


            ' Blocks the calling thread. Each pass sleeps 2000 ms before it tries, so 250 attempts
            ' take at least 250 × 2 s = 500 s before the user is asked. Yes resets the count for
            ' another 250 attempts; No leaves bHasConnected False, and the constructor returns
            ' without a connection.
            Do Until bHasConnected 'Wait for AutoCAD 
                System.Threading.Thread.Sleep(2000)
                bHasConnected = ConnectToWCFTransmitter()
                nAttempts += 1
                If nAttempts = 250 Then
                    Dim mBoxResult As Integer = MsgBox("The AutoCAD WCF Server is not responding to repeated requests for communication. Do you wish to continue trying?",
                            MsgBoxStyle.YesNo, "Server not responding")
                    If mBoxResult = MsgBoxResult.Yes Then
                        nAttempts = 0 'Try again
                    Else
                        Exit Do
                    End If
                End If
            Loop
        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message
            Dim sErrorData As String = ""
            MsgBox("An exception has occured in " + sProc +
                   " in block ID 3. The reported exception details are: " + vbCrLf + sErrorMessage)
        End Try
    End Sub

    Public Function GetVar(ByVal psString As String) As String
        ' This initial value is never returned, because every path below returns explicitly. With
        ' NoWCF the result is an empty string. On any proxy or null-client failure the Integer 0
        ' is returned, which converts to the string "0".
        GetVar = "nothing"
        If WCFSettings.NoWCF Then
            Return ""
        End If

        Try

            Return objAutoCADWCFInterface.Proxy.GetVariable(psString)

        Catch ex As Exception

            Return 0
        End Try
    End Function
    ''' <summary>
    ''' The result is always "nothing" ("" when NoWCF), and errors reach the caller.
    ''' </summary>
    Public Function SetVar(ByVal var As String, ByVal val As String) As String
        SetVar = "nothing"
        If WCFSettings.NoWCF Then
            Return ""
        End If

        objAutoCADWCFInterface.Proxy.SetVariable(var, val)
    End Function

    ''' <summary>
    ''' Returns the proxy's answer, or False when the call fails, including when no client exists;
    ''' NoWCF is not checked here.
    ''' </summary>
    Public Function SCIMCONNECT() As Boolean

        SCIMCONNECT = False
        Try

            SCIMCONNECT = objAutoCADWCFInterface.Proxy.SCIMConnect()

        Catch ex As Exception
            SCIMCONNECT = False
        End Try
    End Function
    ''' <summary>
    ''' Every exception is swallowed, including the one from a missing client, so callers cannot
    ''' tell whether the command was delivered.
    ''' </summary>
    Public Sub AcadSendCommand(ByVal psSend As String)
        Try

            objAutoCADWCFInterface.Proxy.ActiveDocSendCommand(psSend)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Handles errors the same way as AcadSendCommand: all of them are swallowed and NoWCF is not
    ''' checked.
    ''' </summary>
    Public Sub SetDocumentMode(ByVal psSend As Boolean)
        Try

            objAutoCADWCFInterface.Proxy.SetDocumentMode(psSend)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True only when the proxy reports success; any exception leaves the default False.
    ''' </summary>
    Public Function Insert(ByVal psSend As List(Of String)) As Boolean

        Insert = False
        Try

            Insert = objAutoCADWCFInterface.Proxy.Insert(psSend)

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Vpoint and Rotate forward parameterless calls and swallow every exception.
    ''' </summary>
    Public Sub Vpoint()
        Try

            objAutoCADWCFInterface.Proxy.VPoint()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Rotate()

        Try

            objAutoCADWCFInterface.Proxy.Rotate()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Needs a built client when NoWCF is off: a Nothing reference throws to the caller, as do pipe
    ''' failures.
    ''' </summary>
    Public Sub HideACAD()
        If WCFSettings.NoWCF Then
            Exit Sub
        End If

        objAutoCADWCFInterface.Proxy.Visible(False)

    End Sub
    ''' <summary>
    ''' Has the same preconditions and error behaviour as HideACAD.
    ''' </summary>
    Public Sub ShowACAD()
        If WCFSettings.NoWCF Then
            Exit Sub
        End If

        objAutoCADWCFInterface.Proxy.Visible(True)
    End Sub

    ''' <summary>
    ''' MinimizeWindow and MaximizeWindow skip the call under NoWCF; otherwise pipe or null-client
    ''' failures reach the caller.
    ''' </summary>
    Public Function MinimizeWindow() As Boolean
        If WCFSettings.NoWCF Then
            Exit Function
        End If

        objAutoCADWCFInterface.Proxy.MinimizeWindow()
    End Function
    Public Function MaximizeWindow() As Boolean
        If WCFSettings.NoWCF Then
            Exit Function
        End If

        objAutoCADWCFInterface.Proxy.MaximizeWindow()
    End Function

    ''' <summary>
    ''' Does nothing in NoWCF mode or when no client exists. Pipe failures reach the caller.
    ''' </summary>
    Public Sub KillAcad()
        If WCFSettings.NoWCF OrElse objAutoCADWCFInterface Is Nothing Then
            Exit Sub
        End If
        objAutoCADWCFInterface.Proxy.TerminateACAD()
    End Sub

    ''' <summary>
    ''' Disposes the old client before building a new one, so at most one client is held across
    ''' retries. The endpoint is built from SCIMPipeURL with 50000 as its second argument. Failures
    ''' are only written to debug output and can leave the field Nothing; the caller's proxy access
    ''' then throws and is handled there.
    ''' </summary>
    Private Sub ReInitPipeFactory()
        Try
            If WCFSettings.NoWCF = False Then
                Dim ts As TimeSpan = TimeSpan.MaxValue

                Dim ep As New ServiceWire.NamedPipes.NpEndPoint(WCFSettings.SCIMPipeURL, 50000)

                Call DisposePipeClient()
                objAutoCADWCFInterface = New ServiceWire.NamedPipes.NpClient(Of interSCIM__AutoCad_WCF_API)(ep)
            End If

        Catch ex As Exception
            Debug.WriteLine(ex.Message + " " + If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Dispose errors are ignored and the field is cleared anyway, so later Nothing checks, such as
    ''' the one in KillAcad, see no client.
    ''' </summary>
    Private Sub DisposePipeClient()
        Try
            If objAutoCADWCFInterface IsNot Nothing Then
                objAutoCADWCFInterface.Dispose()
            End If
        Catch ex As Exception
        End Try
        objAutoCADWCFInterface = Nothing
    End Sub

    ''' <summary>
    ''' Succeeds only when the fresh client's AttemptContact returns True, then starts the heartbeat
    ''' timer with a 100000 ms (100 s) interval. Any exception, including one from a Nothing client
    ''' left by ReInitPipeFactory, disposes the client and returns False so the constructor's loop
    ''' retries. A False reply without an exception keeps the client until the next attempt replaces
    ''' it.
    ''' </summary>
    Private Function ConnectToWCFTransmitter() As Boolean
        ConnectToWCFTransmitter = False
        Dim checkNamedPipeAttempts As Integer = 0
        If WCFSettings.NoWCF = True Then
            Exit Function
        End If
        Try
            Call ReInitPipeFactory()
            If objAutoCADWCFInterface.Proxy.AttemptContact Then 'Start the remote AutoCAD security server if it is not running and attempt to connect to AutoCAD
                ConnectToWCFTransmitter = True
                checkNamedPipeAttempts = 0
                tmHeartBeat.Interval = 100000
                tmHeartBeat.Start()
            End If
        Catch ex As Exception
            Call DisposePipeClient()
        End Try
    End Function

    Private Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Creates the flag file's folder if it is missing, then writes a new GUID to the file,
    ''' replacing its earlier contents. The same GUID goes into SCIMTempPipeChannel so the file and
    ''' the setting agree. The constructor calls this before its own NoWCF check, so the check here
    ''' is what skips the write. Failures show a message box but do not stop the constructor.
    ''' </summary>
    Public Sub CreateWCFStartUpFlag()
        Dim sProc = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            If WCFSettings.NoWCF = False Then
                dMsgBox("Nowcf is false")
                Dim psPath As String = System.IO.Path.GetDirectoryName(WCFSettings.WCFFlagFileName)
                If Not My.Computer.FileSystem.DirectoryExists(psPath) Then
                    My.Computer.FileSystem.CreateDirectory(psPath)
                End If
                Using oFileWriter As New System.IO.StreamWriter(WCFSettings.WCFFlagFileName)
                    Dim sGUID As String = Guid.NewGuid().ToString
                    oFileWriter.Write(sGUID)
                    WCFSettings.SCIMTempPipeChannel = sGUID
                End Using
                dMsgBox("File has been written")
            Else
                dMsgBox("Nowcf is true")
            End If

        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message
            Dim sErrorData As String = ""
            MsgBox("An exception has occured in " + sProc +
                   ". The reported exception details are: " + vbCrLf + sErrorMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Appends "module:proc" to the message, prefixes the source enum's name, and writes under one
    ''' fixed event source with the enum value as the event ID. Write failures are swallowed, and
    ''' the log object is disposed in every case.
    ''' </summary>
    Public Sub GenerateEventLogEntry(ByVal SourceName As enumLogSourceTypes, ByVal psModule As String, ByVal psProc As String,
                                     ByVal psMessage As String, ByVal psMessageType As EventLogEntryType,
                                     ByVal psEntryID As enumDiagnosticRecordType.SCIM_Event_ID)
        Dim oLog As New EventLog
        Dim TargetSource As String = "BraviNor Software Diagnostic Logs"

        Try
            Try
                psMessage = psMessage + vbCrLf + psModule + ":" + psProc
                oLog.Source = TargetSource
                oLog.WriteEntry(SourceName.ToString + psMessage, psMessageType, CInt(psEntryID))
            Catch ex As Exception

            End Try
        Finally
            oLog.Dispose()
            oLog = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' LogEntry, LogExit and LogException pass the procedure name as both module and procedure, so
    ''' each entry ends with "name:name".
    ''' </summary>
    Friend Sub LogEntry(ByVal psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Entry call to " & psProcName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Exit_Event_ID)
    End Sub

    Friend Sub LogExit(ByVal psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Exiting proc " & psProcName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Exit_Event_ID)
    End Sub

    Friend Sub LogException(ByVal psProcName As String, ByVal psErrorDescription As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Exception in proc " & psProcName & ": " & psErrorDescription, EventLogEntryType.Error, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Exit_Event_ID)
    End Sub

    ''' <summary>
    ''' LogFuncEntry, LogFuncExit, LogErrorData and LogDiagnosticData get the procedure part by
    ''' reflection, so it is the helper's own name; the caller's name appears only in the message
    ''' text.
    ''' </summary>
    Friend Sub LogFuncEntry(ByVal psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " Event " + psMethodName + " has fired ", EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Entry_Event_ID)
    End Sub

    Friend Sub LogFuncExit(ByVal psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " Leaving event handler " + psMethodName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Entry_Event_ID)
    End Sub
    Friend Sub LogErrorData(ByVal psErrorData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " An error has occured in clsManaged_Wrap_ServiceHost.vb. Error data is: " + psErrorData, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Entry_Event_ID)
    End Sub

    Friend Sub LogDiagnosticData(ByVal psDiagData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " !!!DIAGNOSTIC DATA: " + psDiagData, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Proc_Entry_Event_ID)
    End Sub
End Class
