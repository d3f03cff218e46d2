' Starts a CAD executable, connects to it over a named-pipe WCF channel, and forwards commands,
' variable reads and writes, and window control through that channel. Construction runs every step
' in order. It writes a flag file holding a fresh GUID, then resolves the executable path and
' launches it with a preload script. It then blocks the calling thread, retrying the connection
' every two seconds until contact succeeds or the user gives up. Every step reads the shared
' WCFSettings instance; when its NoWCF flag is set, the constructor returns after the flag step
' and most wrappers return an empty string or skip the call. The remaining helpers write entries
' to the Windows event log.
Imports System.Reflection

Imports System.ServiceModel
Imports NetNamedPipeBinding = drareDex.NetNamedPipeBinding ' 002's transport (WCFTransport.vb)
Imports System.ServiceModel.Description
Imports scWCFCommonIntf
Imports System.ServiceModel.Channels
Imports System.Net
Imports valtaVan
Imports System.Threading
Imports Microsoft.Win32

Namespace ScCImConnectWcfLib
Public Class clsWCFCommunicationLibrary
    Dim WithEvents tmWCFTimer As New System.Windows.Forms.Timer
    Dim nConnectionAttempts As Integer = 0
    Dim bHasConnected As Boolean = False

    ''' <summary>
    ''' Must stay declared before pipeFactory: VB runs field initializers in declaration order, and
    ''' pipeFactory's initializer reads SCIMPipeURL from this object.
    ''' </summary>
    Dim WCFSettings As New clsCommonSettings


    Private Const MODULE_NAME As String = "clsWCFCommunicationLibrary"
    Private Const FILE_NAME As String = "clsWCFCommunicationLibrary"


    ''' <summary>
    ''' Replaced on every connection attempt by ReInitPipeFactory; because the field is WithEvents,
    ''' each assignment moves the Handles subscriptions below to the new instance.
    ''' </summary>
    Dim WithEvents pipeFactory As ChannelFactory(Of interSCIM__AutoCad_WCF_API) = New ChannelFactory(Of interSCIM__AutoCad_WCF_API)(
      New NetNamedPipeBinding(),
      New EndpointAddress(drareDex.WCFTransport.ChannelAddress(WCFSettings.SCIMPipeURL))
    )

    ''' <summary>
    ''' Proxy that every wrapper calls; it is Nothing until ReInitPipeFactory first runs, and it is
    ''' cleared again after a connection attempt throws.
    ''' </summary>
    Dim objAutoCADWCFInterface As interSCIM__AutoCad_WCF_API

    Dim WithEvents tmHeartBeat As New System.Timers.Timer

    Dim nHeartBeatCount As Double = 0

    ''' <summary>
    ''' Folder holding preload.scr, which the constructor passes to the launched executable; the
    ''' trailing backslash is required because the script name is appended directly.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"

    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"


    Public Sub New()

        Dim strMethodName As String = MethodBase.GetCurrentMethod.Name

        PublicFunctions.dMsgBox("Before CreateWCFStartUpFlag")

        ' Runs before the NoWCF check below, but CreateWCFStartUpFlag checks NoWCF itself and
        ' writes nothing when it is set.
        CreateWCFStartUpFlag()

        PublicFunctions.dMsgBox("Before CreateWCFStartUpFlag")

        ' Captured before the fallback below changes CurrentAcadPath; block 1 replaces it only
        ' when the search finds a file whose path contains one of the listed years.
        Dim AcadPath As String = WCFSettings.CurrentAcadPath

        If WCFSettings.NoWCF = True Then Exit Sub


        ' Fallback order is ACAD3, then ACAD2, then ACAD1; the first existing file becomes
        ' CurrentAcadPath, and if none exists the value is left for the search in block 1.
        If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = False Then
            If My.Computer.FileSystem.FileExists(WCFSettings.ACAD3) = True Then
                WCFSettings.CurrentAcadPath = WCFSettings.ACAD3
            ElseIf My.Computer.FileSystem.FileExists(WCFSettings.ACAD2) = True Then
                WCFSettings.CurrentAcadPath = WCFSettings.ACAD2
            ElseIf My.Computer.FileSystem.FileExists(WCFSettings.ACAD1) Then
                WCFSettings.CurrentAcadPath = WCFSettings.ACAD1
            End If
        End If

        Dim FileNames = New List(Of String)
        PublicFunctions.dMsgBox(AcadPath)
        Try
            PublicFunctions.dMsgBox("Block ID 1")
            If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = False Then
                PublicFunctions.dMsgBox("CurrentAcadPath does not exist")
                ' Collects every match of each configured file name in the folder under Program
                ' Files and all its subdirectories; a missing folder makes GetFiles throw, which
                ' ends in the block 1 handler.
                For Each sFile In WCFSettings.AutocadFileNames
                    For Each foundFiles As String In My.Computer.FileSystem.GetFiles(
                    My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Autodesk", FileIO.SearchOption.SearchAllSubDirectories, sFile)
                        FileNames.Add(foundFiles)
                    Next
                Next

                ' Picks the first collected path containing 2024, else 2023, else 2022, in the
                ' order the files were found; with matches only for 2022 and 2023, the 2023 path
                ' wins.
                For Each sYear As String In {"2024", "2023", "2022"}
                    Dim sFound As String = FileNames.Find(Function(f) f.Contains(sYear))
                    If sFound IsNot Nothing Then
                        AcadPath = sFound
                        Exit For
                    End If
                Next

                ' The year is matched against AcadPath, which is the newest file found by the search when there is one.
                ' 2024 is tested first, so a path containing several years maps to the newest one.
                If AcadPath.Contains("2024") = True Then
                    WCFSettings.ACAD3 = AcadPath
                    WCFSettings.CurrentAcadPath = AcadPath
                ElseIf AcadPath.Contains("2023") = True Then
                    WCFSettings.ACAD2 = AcadPath
                    WCFSettings.CurrentAcadPath = AcadPath

                ElseIf AcadPath.Contains("2022") = True Then
                    WCFSettings.ACAD1 = AcadPath
                    WCFSettings.CurrentAcadPath = AcadPath

                End If

            End If

        Catch ex As Exception
            Dim exc As String = ex.Message
            MsgBox("An exception has occured in " & strMethodName & " in block ID 1. The reported exception details are: " & vbCrLf & exc)
        End Try


        Try
            PublicFunctions.dMsgBox("Block ID 2")
            If My.Computer.FileSystem.FileExists(WCFSettings.CurrentAcadPath) = True Then
                ' Process.Start returns without waiting for the server inside the launched program
                ' to come up, which is why block 3 polls until contact succeeds.
                Process.Start(WCFSettings.CurrentAcadPath, " /b """ & AppFolder & "preload.scr" & """ /nologo")
            Else
                PublicFunctions.dMsgBox("CurrentAcadPath does not exist")
            End If
        Catch ex As Exception
            Dim exc As String = ex.Message
            MsgBox("An exception has occured in " & strMethodName & " in block ID 2. The reported exception details are: " & vbCrLf & exc)
        End Try

        Try
            PublicFunctions.dMsgBox("Block ID 3")
            ' Polls every 2000 ms; after 250 failed tries, at least 500 seconds, the user is asked
            ' whether to continue. Yes restarts the count, and No leaves with bHasConnected still
            ' False.
            Dim nStartAttempts As Integer = 0

            While Not bHasConnected 'This block holds the addin until it has succeeded in its connection attempt 
                System.Threading.Thread.Sleep(2000)
                bHasConnected = ConnectToWCFTransmitter()
                nStartAttempts += 1
                If nStartAttempts = 250 Then
                    If MsgBox("The AutoCAD WCF Server is not responding to repeated requests for communication. Do you wish to continue trying?",
                          MsgBoxStyle.YesNo, "Server not responding") = MsgBoxResult.Yes Then
                        nStartAttempts = 0
                    Else
                        Exit While
                    End If
                End If
            End While
        Catch ex As Exception
            Dim exc As String = ex.Message
            MsgBox("An exception has occured in " & strMethodName & " in block ID 3. The reported exception details are: " & vbCrLf & exc)
        End Try


    End Sub
    ''' <summary>
    ''' Returns "" when NoWCF is set; otherwise forwards to GetVariable. Any failure, including a
    ''' call on a proxy left Nothing, yields the string "0" because the Integer 0 is converted on
    ''' assignment.
    ''' </summary>
    Public Function GetVar(psString As String) As String
        Dim sReply As String = "nothing"

        If WCFSettings.NoWCF = True Then
            Return ""
        Else
            Try
                sReply = objAutoCADWCFInterface.GetVariable(psString)
            Catch ex As Exception
                sReply = 0
            End Try
            Return sReply
        End If

    End Function
    ''' <summary>
    ''' Returns "" when NoWCF is set and "nothing" otherwise; errors reach the caller.
    ''' </summary>
    Public Function SetVar(var As String, val As String) As String
        Dim sReply As String = "nothing"

        If WCFSettings.NoWCF = True Then
            Return ""
        Else
            objAutoCADWCFInterface.SetVariable(var, val)
            Return sReply
        End If

    End Function

    ''' <summary>
    ''' Exceptions from the channel are swallowed, including a call on a proxy left Nothing after a
    ''' failed connection or under NoWCF, so a lost command is not reported.
    ''' </summary>
    Public Sub AcadSendCommand(psSend As String)

        Try
            objAutoCADWCFInterface.ActiveDocSendCommand(psSend)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Same silent handling of exceptions as AcadSendCommand.
    ''' </summary>
    Public Sub Vpoint()
        Try
            objAutoCADWCFInterface.VPoint()
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Unlike the send wrappers, exceptions here reach the caller.
    ''' </summary>
    Public Sub HideACAD()

        If WCFSettings.NoWCF = False Then
            objAutoCADWCFInterface.Visible(False)
        End If
    End Sub
    Public Sub ShowACAD()
        If WCFSettings.NoWCF = False Then
            objAutoCADWCFInterface.Visible(True)
        End If
    End Sub

    Public Function MinimizeWindow() As Boolean
        If WCFSettings.NoWCF = False Then
            objAutoCADWCFInterface.MinimizeWindow()
        End If
    End Function

    Public Function MaximizeWindow() As Boolean
        If WCFSettings.NoWCF = False Then
            objAutoCADWCFInterface.MaximizeWindow()
        End If
    End Function

    Public Sub KillAcad()
        ' The Nothing check lets this run after a failed connection attempt cleared the proxy.
        If WCFSettings.NoWCF = False AndAlso objAutoCADWCFInterface IsNot Nothing Then
            objAutoCADWCFInterface.TerminateACAD()
        End If
    End Sub
    ''' <summary>
    ''' Discards the previous factory with Abort, which does not wait on open channels the way Close
    ''' can, then builds a new factory and proxy for the same address, read afresh from SCIMPipeURL.
    ''' </summary>
    Private Sub ReInitPipeFactory()
        If WCFSettings.NoWCF = False Then
            Dim myInterval As TimeSpan = TimeSpan.MaxValue
            If pipeFactory IsNot Nothing Then pipeFactory.Abort()
            pipeFactory = Nothing
            pipeFactory = New ChannelFactory(Of interSCIM__AutoCad_WCF_API)(
                     New NetNamedPipeBinding(),
                         New EndpointAddress(drareDex.WCFTransport.ChannelAddress(WCFSettings.SCIMPipeURL)))
            ' TimeSpan.MaxValue on all four binding timeouts removes the binding's time limit on
            ' opening, sending, receiving and closing.
            pipeFactory.Endpoint.Binding.CloseTimeout = myInterval
            pipeFactory.Endpoint.Binding.OpenTimeout = myInterval
            pipeFactory.Endpoint.Binding.ReceiveTimeout = myInterval
            pipeFactory.Endpoint.Binding.SendTimeout = myInterval

            ' CreateChannel does not contact the server; the first call on the proxy,
            ' AttemptContact, opens the channel.
            objAutoCADWCFInterface = pipeFactory.CreateChannel()

        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the rebuilt proxy answers AttemptContact with True. A False reply
    ''' leaves the proxy in place, while an exception aborts and clears it so the next attempt
    ''' starts from a fresh factory.
    ''' </summary>
    Private Function ConnectToWCFTransmitter() As Boolean

        Dim bReply As Boolean = False

        If WCFSettings.NoWCF = False Then

            Try
                ReInitPipeFactory()
                If objAutoCADWCFInterface.AttemptContact Then
                    bReply = True
                    ' Interval is in milliseconds, so 100000 is 100 seconds.
                    tmHeartBeat.Interval = 100000
                    tmHeartBeat.Start()
                End If
            Catch ex As Exception
                ' Abort releases a faulted channel without the exception that Close raises on a
                ' faulted communication object.
                If objAutoCADWCFInterface IsNot Nothing Then CType(objAutoCADWCFInterface, ICommunicationObject).Abort()
                objAutoCADWCFInterface = Nothing
            End Try

        End If

        Return bReply
    End Function


    ''' <summary>
    ''' These handlers follow whichever factory ReInitPipeFactory last assigned to the WithEvents
    ''' field.
    ''' </summary>
    Private Sub pipeFactory_Closed(sender As Object, e As EventArgs) Handles pipeFactory.Closed

    End Sub

    Private Sub pipeFactory_Closing(sender As Object, e As EventArgs) Handles pipeFactory.Closing

    End Sub

    Private Sub pipeFactory_Faulted(sender As Object, e As EventArgs) Handles pipeFactory.Faulted

    End Sub


    Private Sub pipeFactory_Opened(sender As Object, e As EventArgs) Handles pipeFactory.Opened

    End Sub

    Private Sub pipeFactory_Opening(sender As Object, e As EventArgs) Handles pipeFactory.Opening

    End Sub

    ''' <summary>
    ''' Creates the flag file's directory if needed, writes a new GUID string to the file and stores
    ''' the same value in SCIMTempPipeChannel, so file and settings agree after each call. Errors
    ''' are shown in a message box, not thrown.
    ''' </summary>
    Public Sub CreateWCFStartUpFlag()

        Dim strMethodName As String = MethodBase.GetCurrentMethod.Name

        Try
            If WCFSettings.NoWCF = False Then
                PublicFunctions.dMsgBox("Nowcf is false")
                Dim directoryName As String = System.IO.Path.GetDirectoryName(WCFSettings.WCFFlagFileName)
                If Not My.Computer.FileSystem.DirectoryExists(directoryName) Then
                    My.Computer.FileSystem.CreateDirectory(directoryName)
                End If

                ' The StreamWriter(path) constructor overwrites an existing file, so the file
                ' holds only the latest GUID.
                Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(WCFSettings.WCFFlagFileName)

                    Dim sTempPipe As String = Guid.NewGuid.ToString
                    sw.Write(sTempPipe)
                    WCFSettings.SCIMTempPipeChannel = sTempPipe
                End Using
                PublicFunctions.dMsgBox("File has been written")
            Else
                PublicFunctions.dMsgBox("Nowcf is true")
            End If

        Catch ex As Exception
            Dim exc As String = ex.Message
            MsgBox("An exception has occured in " & strMethodName & ". The reported exception details are: " & vbCrLf & exc)
        End Try

    End Sub
    ''' <summary>
    ''' Appends "module:proc" on a new line, prefixes the enum name of SourceName, and writes the
    ''' entry under the fixed source string with psEntryID's integer value as event ID. For
    ''' LogEntry("Foo") the text is "SCIMWCFTransmitter", CR, "Entry call to Foo", CRLF, "Foo:Foo".
    ''' Any failure is swallowed, and the EventLog is disposed in every case.
    ''' </summary>
    Sub GenerateEventLogEntry(ByVal SourceName As enumLogSourceTypes, psModule As String,
                              psProc As String, ByVal psMessage As String, ByVal psMessageType As System.Diagnostics.EventLogEntryType,
                              ByVal psEntryID As enumDiagnosticRecordType.SCIM_Event_ID)

        Dim actlogEntry As System.Diagnostics.EventLog = New System.Diagnostics.EventLog()
        Dim sLogName As String = "BraviNor Software Diagnostic Logs"

        Try

            psMessage = psMessage & vbCrLf & psModule & ":" & psProc
            actlogEntry.Source = (sLogName)
            actlogEntry.WriteEntry(SourceName.ToString & psMessage, psMessageType, CInt(psEntryID))

        Catch ex As Exception

        Finally
            actlogEntry.Dispose()
            actlogEntry = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Passes psProcName as both the module and the proc part.
    ''' </summary>
    Friend Sub LogEntry(ByVal psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Entry call to " & psProcName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfoEntry)
    End Sub
    Friend Sub LogExit(ByVal psProcName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Exiting proc " & psProcName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfoEntry)
    End Sub

    ''' <summary>
    ''' Uses the Error entry type but the same ApplicationInfoEntry ID as the entry and exit
    ''' helpers.
    ''' </summary>
    Friend Sub LogException(ByVal psProcName As String, ByVal psErrorDescription As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFTransmitter, psProcName, psProcName, vbCr & "Exception in " & psProcName & ": " & psErrorDescription, EventLogEntryType.Error, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfoEntry)
    End Sub

    ''' <summary>
    ''' GetCurrentMethod runs inside this helper, so the proc part records this helper's own name;
    ''' the caller's name appears only in the message text. The same holds for the three helpers
    ''' below.
    ''' </summary>
    Friend Sub LogFuncEntry(ByVal psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, MethodBase.GetCurrentMethod.Name, " Event " & psMethodName & " has fired ", EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfo)
    End Sub

    Friend Sub LogFuncExit(ByVal psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMAppLog, MODULE_NAME, MethodBase.GetCurrentMethod.Name, " Leaving event handler " & psMethodName, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfo)
    End Sub

    Friend Sub LogErrorData(ByVal psErrorData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, MethodBase.GetCurrentMethod.Name, " An error has occured in clsManaged_Wrap_ServiceHost.vb. Error data is: " & psErrorData, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfo)
    End Sub
    Friend Sub LogDiagnosticData(ByVal psDiagData As String)
        GenerateEventLogEntry(enumLogSourceTypes.SCIMWCFDiagnostics, MODULE_NAME, MethodBase.GetCurrentMethod.Name, " !!!DIAGNOSTIC DATA: " & psDiagData, EventLogEntryType.Information, enumDiagnosticRecordType.SCIM_Event_ID.ApplicationInfo)
    End Sub

End Class
End Namespace
