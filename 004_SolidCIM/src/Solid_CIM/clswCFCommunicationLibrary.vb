' Starts the external CAD application and drives it through a ServiceWire named-pipe client.
' Unless the NoWCF setting is on, construction writes a fresh GUID pipe name to a flag file. It
' then resolves the executable path from stored settings or a disk search, launches the program
' with a preload script, and polls every two seconds until contact succeeds or the user gives up.
' The remaining methods forward calls through the client's proxy, and several of them return early
' when NoWCF is set. The logging helpers all funnel into one method that writes Windows event log
' entries.
Imports System
Imports ServiceWire
Imports ServiceWire.NamedPipes
Imports System.Windows.Forms
Imports System.Timers
Imports System.Reflection
Imports System.Threading
Imports System.Collections.Generic
Imports System.IO

Imports scWCFCommonIntf


Namespace Solid_CIM
Public Class clsWCFCommunicationLibrary
    Private WithEvents tmWCFTimer As New Windows.Forms.Timer
    Private nConnectionAttempts As Integer = 0
    ''' <summary>
    ''' Set by the constructor's polling loop from each connection attempt, and True ends that loop.
    ''' </summary>
    Private bHasConnected As Boolean = False
    ''' <summary>
    ''' Separate instance from the module-wide settings used for debug messages. The constructor
    ''' updates its path and pipe properties, and the forwarding methods read NoWCF from it.
    ''' </summary>
    Private WCFSettings As New clsCommonSettings

    Private Const MODULE_NAME = "clsWCFCommunicationLibrary"
    Private Const FILE_NAME As String = "clsWCFCommunicationLibrary"

    ''' <summary>
    ''' Replaced on each connection attempt and set to Nothing when an attempt throws. Proxy calls
    ''' made without a live client fail: methods wrapping the call in Try swallow that, and the
    ''' others pass it on to the caller.
    ''' </summary>
    Private objAutoCADWCFInterface As NamedPipes.NpClient(Of interSCIM__AutoCad_WCF_API)
    ''' <summary>
    ''' Started only after AttemptContact succeeds.
    ''' </summary>
    Private WithEvents tmHeartBeat As New Timers.Timer
    Private nHeartBeatCount As Double = 0

    ''' <summary>
    ''' Folder expected to hold preload.scr, which is passed to the launched application.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
    ''' <summary>
    ''' Runs the whole start-up sequence synchronously on the calling thread. Each of the three
    ''' numbered blocks catches its own exception and shows a message box, so a failure in one still
    ''' lets the later blocks run.
    ''' </summary>
    Public Sub New()
        Dim CurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        PublicFunctions.dMsgBox("Before CreateWCFStartUpFlag")

        CreateWCFStartUpFlag()

        PublicFunctions.dMsgBox("Before CreateWCFStartUpFlag")

        Dim sFileToRun As String = WCFSettings.CurrentAcadPath


        If sFileToRun = "" Then


        End If

        If WCFSettings.NoWCF = False Then

            ' Fallback order when the stored path is missing is ACAD3, then ACAD2, then ACAD1. The
            ' first existing file wins, and the path is left unchanged if none exists.
            If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = False Then
                If My.Computer.FileSystem.FileExists(WCFSettings.ACAD3) = True Then
                    WCFSettings.CurrentAcadPath = WCFSettings.ACAD3
                Else
                    If My.Computer.FileSystem.FileExists(WCFSettings.ACAD2) = True Then
                        WCFSettings.CurrentAcadPath = WCFSettings.ACAD2
                    Else
                        If My.Computer.FileSystem.FileExists(WCFSettings.ACAD1) = True Then
                            WCFSettings.CurrentAcadPath = WCFSettings.ACAD1
                        End If
                    End If
                End If
            End If
            Dim arrFound As New List(Of String)

            PublicFunctions.dMsgBox(sFileToRun)

            Try
                PublicFunctions.dMsgBox("Block ID 1")


                'first search to find suitable programs
                ' Known bug where user has deleted your program file!!!
                ' So, need to see if program is in existence, now!

                If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = False Then

                    PublicFunctions.dMsgBox("CurrentAcadPath does not exist")

                    ' Searches every subfolder of Program Files\Autodesk for each configured file
                    ' name, and all matches are collected before any is chosen.
                    For Each IndivAutoCadName In WCFSettings.AutocadFileNames
                        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
                        My.Computer.FileSystem.SpecialDirectories.ProgramFiles +
                            "\Autodesk",
                    Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, IndivAutoCadName)
                            arrFound.Add(foundFile)
                        Next
                    Next

                    ' Later matches overwrite earlier ones, so the last match in search order is
                    ' chosen. For example, found [..\2025\x.exe, ..\2023\x.exe] sets ACAD3 and
                    ' ACAD1 and leaves CurrentAcadPath on the 2023 path. A match containing none
                    ' of the three year strings is ignored.
                    For Each sFound As String In arrFound
                    If sFound.Contains("2025") = True Then
                        WCFSettings.ACAD3 = sFound
                        WCFSettings.CurrentAcadPath = sFound
                    Else
                        If sFound.Contains("2024") = True Then
                            WCFSettings.ACAD2 = sFound
                            WCFSettings.CurrentAcadPath = sFound
                        Else
                            If sFound.Contains("2023") = True Then
                                WCFSettings.ACAD1 = sFound
                                WCFSettings.CurrentAcadPath = sFound
                            End If
                        End If
                    End If
                    Next
                End If
            Catch ex As Exception
                Dim msg As String = ex.Message
                Dim logData As String = ""
                MsgBox("An exception has occured in " & CurrentMethodName & " in block ID 1. The reported exception details are: " & vbCrLf & msg)

            End Try


            Try
                PublicFunctions.dMsgBox("Block ID 2")

                ' Attempt to start acad. We'll wait a bit to allow time for it to start
                ' and invoke our new plugin that begins passing commands to the application.
                If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = True Then
                    ' The script path is wrapped in quotes because the folder name contains
                    ' spaces. The process is started without waiting for it, which is why the loop
                    ' below polls.
                    Process.Start(WCFSettings.CurrentAcadPath, " /b """ + Me.AppFolder + "preload.scr" + """ /nologo")
                Else
                    PublicFunctions.dMsgBox("CurrentAcadPath does not exist")

                End If
            Catch ex As Exception
                Dim msg As String = ex.Message
                Dim logData As String = ""
                MsgBox("An exception has occured in " & CurrentMethodName & " in block ID 2. The reported exception details are: " & vbCrLf & msg)

            End Try


            Try
                PublicFunctions.dMsgBox("Block ID 3")

                ' Each pass sleeps 2000 ms before trying, so 250 attempts take at least 500
                ' seconds before the user is asked. Yes restarts the count; No leaves the loop
                ' with bHasConnected still False.
                Dim nRetryMsgBox As Integer = 0
                While bHasConnected = False
                    Threading.Thread.Sleep(2000)
                    bHasConnected = ConnectToWCFTransmitter()
                    nRetryMsgBox += 1
                    If nRetryMsgBox = 250 Then
                        Dim resultFirstContactFail As MsgBoxResult
                        resultFirstContactFail = MsgBox("The AutoCAD WCF Server is not responding to repeated requests for communication. Do you wish to continue trying?", MsgBoxStyle.YesNo, "Server not responding")

                        If (resultFirstContactFail = MsgBoxResult.Yes) Then
                            nRetryMsgBox = 0
                        Else
                            Exit While
                        End If

                    End If
                End While
            Catch ex As Exception
                Dim msg As String = ex.Message
                Dim logData As String = ""
                MsgBox("An exception has occured in " & CurrentMethodName & " in block ID 3. The reported exception details are: " & vbCrLf & msg)

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Returns "" when NoWCF is set; otherwise it returns the proxy's value. Any exception,
    ''' including one from a missing client, is caught here instead of reaching the caller.
    ''' </summary>
    Public Function GetVar(psString As String) As String
        Dim sReturnData As String = "nothing"

        If WCFSettings.NoWCF = True Then
            sReturnData = ""
        Else
            Try
                sReturnData = objAutoCADWCFInterface.Proxy.GetVariable(psString)
            Catch ex As Exception
                sReturnData = 0
            End Try

        End If

        Return sReturnData


    End Function

    ''' <summary>
    ''' Returns "" in NoWCF mode and "nothing" after a successful call.
    ''' Failures are passed on to the caller.
    ''' </summary>
    Public Function SetVar(var As String, val As String) As String
        Dim sReturnData As String = "nothing"

        If WCFSettings.NoWCF = True Then
            sReturnData = ""
        Else
            objAutoCADWCFInterface.Proxy.SetVariable(var, val)
        End If
        Return sReturnData
    End Function


    ''' <summary>
    ''' Any failure, including a client left as Nothing by a failed connection attempt, is reported
    ''' as False.
    ''' </summary>
    Public Function SCIMCONNECT() As Boolean
        ' Attach to Autocad, using scCAD.jpc

        Dim bReturnData As Boolean = False

        Try
            bReturnData = objAutoCADWCFInterface.Proxy.SCIMConnect()
        Catch ex As Exception
            bReturnData = False
        End Try


        Return bReturnData
    End Function

    ''' <summary>
    ''' Sends the command text without checking NoWCF, and failures are dropped silently, so the
    ''' caller cannot tell whether it arrived.
    ''' </summary>
    Public Sub AcadSendCommand(psSend As String)
        Try
            objAutoCADWCFInterface.Proxy.ActiveDocSendCommand(psSend)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False both when the remote call reports False and when it throws.
    ''' </summary>
    Public Function Insert(psSend As List(Of String)) As Boolean
        Dim bReturnData As Boolean = False
        Try
            bReturnData = objAutoCADWCFInterface.Proxy.Insert(psSend)
        Catch ex As Exception

        End Try

        Return bReturnData
    End Function

    ''' <summary>
    ''' Like Rotate below, any exception from the remote call is swallowed.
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
    ''' Unlike the Try-wrapped forwarders, a pipe failure or a client left as Nothing raises an
    ''' exception in the caller.
    ''' </summary>
    Public Sub HideACAD()
        If WCFSettings.NoWCF = True Then
            Return
        End If
        objAutoCADWCFInterface.Proxy.Visible(False)

    End Sub

    ''' <summary>
    ''' Same rules as HideACAD: returns early under NoWCF, and otherwise exceptions reach the
    ''' caller.
    ''' </summary>
    Public Sub ShowACAD()
        If WCFSettings.NoWCF = True Then
            Return
        End If
        objAutoCADWCFInterface.Proxy.Visible(True)

    End Sub

    ''' <summary>
    ''' Returns False early under NoWCF; otherwise a proxy failure reaches the caller, as in
    ''' MaximizeWindow below.
    ''' </summary>
    Public Function MinimizeWindow() As Boolean
        If WCFSettings.NoWCF = True Then
            Return False
        End If
        objAutoCADWCFInterface.Proxy.MinimizeWindow()
    End Function

    Public Function MaximizeWindow() As Boolean
        If WCFSettings.NoWCF = True Then
            Return False
        End If
        objAutoCADWCFInterface.Proxy.MaximizeWindow()

    End Function


    ''' <summary>
    ''' Does nothing in NoWCF mode or when no client exists. Pipe failures reach the caller.
    ''' </summary>
    Public Sub KillAcad()
        If WCFSettings.NoWCF = True OrElse objAutoCADWCFInterface Is Nothing Then
            Return
        End If
        objAutoCADWCFInterface.Proxy.TerminateACAD()
    End Sub


    ''' <summary>
    ''' Disposes any previous client before building a new one, so at most one pipe client is held.
    ''' Exceptions only go to debug output, which can leave the field as Nothing or still holding
    ''' the old client.
    ''' </summary>
    Private Sub ReInitPipeFactory()
        Try
            If WCFSettings.NoWCF = False Then

                Dim reConnectTimeOut As TimeSpan = TimeSpan.MaxValue
                Dim csEndpointName As NpEndPoint

                ' The pipe name comes from the SCIMPipeURL setting, and 50000 is passed as the
                ' endpoint's second argument.
                csEndpointName = New NpEndPoint(WCFSettings.SCIMPipeURL, 50000)

                'this is to set up the NamedPipes.NpClient object
                If objAutoCADWCFInterface IsNot Nothing Then
                    objAutoCADWCFInterface.Dispose()
                    objAutoCADWCFInterface = Nothing
                End If
                objAutoCADWCFInterface = New NamedPipes.NpClient(Of interSCIM__AutoCad_WCF_API)(csEndpointName, Nothing, Nothing)

            End If
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine(ex.Message + " " + If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""))
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh client for every attempt and returns True only when AttemptContact returns
    ''' True. When NoWCF is set it does nothing and returns False.
    ''' </summary>
    Private Function ConnectToWCFTransmitter() As Boolean
        Dim bReturnValue As Boolean = False
        Dim nRetryCount As Integer = 0

        If WCFSettings.NoWCF = False Then
            Try

                ReInitPipeFactory()

                If objAutoCADWCFInterface.Proxy.AttemptContact() = True Then
                    bReturnValue = True
                    nRetryCount = 0

                    ' The interval is in milliseconds, so the heartbeat fires every 100 seconds
                    ' once contact has succeeded.
                    tmHeartBeat.Interval = 100000
                    tmHeartBeat.Start()
                End If
            Catch ex As Exception
                ' Dispose is wrapped on its own so a failing dispose cannot escape, and the field
                ' is cleared either way so the next attempt starts from nothing.
                Try
                    If objAutoCADWCFInterface IsNot Nothing Then objAutoCADWCFInterface.Dispose()
                Catch
                End Try
                objAutoCADWCFInterface = Nothing
            End Try

        End If

        If bReturnValue = False Then


        End If

        Return bReturnValue
    End Function

    Private Sub pipeFactory_Closed(sender As Object, e As EventArgs)

    End Sub

    Private Sub pipeFactory_Closing(sender As Object, e As EventArgs)

    End Sub

    Private Sub pipeFactory_Faulted(sender As Object, e As EventArgs)

    End Sub

    Private Sub pipeFactory_Opened(sender As Object, e As EventArgs)

    End Sub

    Private Sub pipeFactory_Opening(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Each call overwrites the flag file with a new GUID, so only the latest pipe name is kept,
    ''' and the same value is stored in SCIMTempPipeChannel.
    ''' </summary>
    Public Sub CreateWCFStartUpFlag()
        Dim CurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            If WCFSettings.NoWCF = False Then

                PublicFunctions.dMsgBox("Nowcf is false")


                ' Creates the folder first because StreamWriter does not create missing
                ' directories.
                Dim dirName As String = Path.GetDirectoryName(WCFSettings.WCFFlagFileName)
                If My.Computer.FileSystem.DirectoryExists(dirName) = False Then
                    My.Computer.FileSystem.CreateDirectory(dirName)
                End If

                ' we now create a flag file that contains the randomized name of the Autocad Comms pipe that we will be sending
                ' data to. Every Solid Cim process reads the value, and gets its' own pipe name. Solid Cim then uses this
                ' value to create send commands to Autocad.

                Using swdw As StreamWriter = New StreamWriter(WCFSettings.WCFFlagFileName)
                    Dim sRandomPipeName As String = System.Guid.NewGuid.ToString
                    swdw.Write(sRandomPipeName)
                    WCFSettings.SCIMTempPipeChannel = sRandomPipeName
                End Using
                PublicFunctions.dMsgBox("File has been written")
            Else

                PublicFunctions.dMsgBox("Nowcf is true")

            End If
        Catch ex As Exception
            Dim msg As String = ex.Message
            Dim logData As String = ""
            MsgBox("An exception has occured in " & CurrentMethodName & ". The reported exception details are: " & vbCrLf & msg)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the message as the caller's text followed by a new line holding module:proc, so
    ''' module X and proc Y give text + CRLF + "X:Y". Any failure while writing is swallowed, and
    ''' the log object is disposed in every case.
    ''' </summary>
    Public Sub GenerateEventLogEntry(ByVal SourceName As enumLogSourceTypes, ByVal psModule As String,
                               ByVal psProc As String, ByVal psMessage As String,
                               ByVal psMessageType As EventLogEntryType,
                               ByVal psEntryID As enumDiagnosticRecordType.SCIM_Event_ID)
        Dim EventLogInstance As New EventLog()
        Const LogName = "BraviNor Software Diagnostic Logs"

        Try
            psMessage = psMessage + vbCrLf + psModule + ":" & psProc
            EventLogInstance.Source = LogName
            ' The source enum's name is joined directly to the message with no separator, and the
            ' event ID is the enum value converted to Integer.
            EventLogInstance.WriteEntry(SourceName.ToString + psMessage, psMessageType, CInt(psEntryID))

        Catch ex As Exception

        Finally
            EventLogInstance.Dispose()
            EventLogInstance = Nothing

        End Try


    End Sub


    ''' <summary>
    ''' Passes the procedure name as both module and procedure, so it appears in the message text
    ''' and twice in the trailing name:name line.
    ''' </summary>
    Friend Sub LogEntry(psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Entry call to " & psProcName,
                              EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.SCIMWCFTransmitter_FunctionEntry)
    End Sub

    Friend Sub LogExit(psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Exiting proc " & psProcName,
                              EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.SCIMWCFTransmitter_FunctionEntry)

    End Sub

    Friend Sub LogException(psProcName As String, psErrorDescription As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Error in proc " & psProcName & ": " & psErrorDescription,
                              EventLogEntryType.Error, enumDiagnosticRecordType.SCIM_Event_ID.SCIMWCFTransmitter_FunctionEntry)
    End Sub

    ''' <summary>
    ''' GetCurrentMethod here names LogFuncEntry itself, so the trailing line reads
    ''' clsWCFCommunicationLibrary:LogFuncEntry. The handler name appears only in the message text.
    ''' </summary>
    Friend Sub LogFuncEntry(psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name,
                            " Event " & psMethodName & " has fired ",
                               EventLogEntryType.Information,
                                enumDiagnosticRecordType.SCIM_Event_ID.Solidworks_Event_Monitor_Info)
    End Sub


    ''' <summary>
    ''' Same pattern as LogFuncEntry: the trailing line names LogFuncExit, not the handler.
    ''' </summary>
    Friend Sub LogFuncExit(psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name,
                            " Leaving event handler " & psMethodName,
                               EventLogEntryType.Information,
                                enumDiagnosticRecordType.SCIM_Event_ID.Solidworks_Event_Monitor_Info)
    End Sub

    ''' <summary>
    ''' Entries go to the diagnostics source with Information type, and the trailing line names
    ''' LogErrorData.
    ''' </summary>
    Friend Sub LogErrorData(psErrorData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, " An error has occured in clsManaged_Wrap_ServiceHost.vb. Error data is: " & psErrorData,
                              EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Solidworks_Event_Monitor_Info)
    End Sub

    ''' <summary>
    ''' Same diagnostics source and Information type as LogErrorData, with the given text after a
    ''' fixed marker.
    ''' </summary>
    Friend Sub LogDiagnosticData(psDiagData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, " !!!DIAGNOSTIC DATA: " & psDiagData,
                              EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.Solidworks_Event_Monitor_Info)
    End Sub

End Class
End Namespace
