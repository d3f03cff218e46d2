' Writes diagnostic messages to the Windows event log under one fixed source name.
' GenerateEventLogEntry does the writing. LogFuncEntry, LogFuncExit, LogErrorData and
' LogDiagnosticData wrap it with a fixed module name, the Information entry type and event ID
' 1000, adding their own text around the caller's string.
Imports System
Imports Microsoft.VisualBasic
Imports System.Diagnostics

Public Class clsEventLoggingSCIM
    Const MODULE_NAME As String = "bsGlobalFunctions"
    ''' <summary>
    ''' Numeric event IDs passed to the log; the helpers below that write entries all use the first
    ''' member.
    ''' </summary>
    Public Enum ZALRELIO_Event_ID As Integer
        RCIMMANAGEDNETASSEMINITITIALIZE = 1000
        RCIMMANAGEDNETASSEMTERMINATION = 1001
        RCIMMANAGEDNETASSEMCLASSINSTANTIATE = 1002
        RCIMMANAGEDNETASSEMCLASSDISPOSE = 1003
        RCIMMANAGEDNETASSEMDIAGNOSTIC = 1004
        TRANSMITTER_START_ATTEMPT = 1100
        TRANSMITTER_START_SUCCESS = 1101
        TRANSMITTER_CHANNEL_INFORMATION = 1102
        TRANSMITTER_START_FAIL = 1301

    End Enum

    ''' <summary>
    ''' Appends a new line holding "module:proc" to the message and prefixes the text with
    ''' SourceName's enum name, with no separator between them. Any exception while writing, such as
    ''' a source that cannot be used, is caught and dropped, so logging never fails the caller. The
    ''' EventLog object is disposed either way.
    ''' </summary>
    Public Sub GenerateEventLogEntry(ByVal SourceName As SolidCIMLogEnumTypes, ByVal psModule As String, ByVal psProc As String, _
                                     ByVal psMessage As String, ByVal psMessageType As EventLogEntryType, ByVal psEntryID As ZALRELIO_Event_ID)
        Dim oEventLog As New EventLog
        Dim ssourceName As String

        ssourceName = "BraviNor Software Diagnostic Logs"
        Try

            psMessage = psMessage & vbCrLf & psModule & ":" & psProc
            oEventLog.Source = ssourceName

            oEventLog.WriteEntry(SourceName.ToString() & psMessage, psMessageType)
        Catch ex As Exception

        Finally
            With oEventLog
                .Dispose()
            End With
            oEventLog = Nothing
        End Try


    End Sub


    Public Sub LogEntry(ByVal psProcName As String)
    End Sub


    Public Sub LogExit(ByVal psProcName As String)
    End Sub


    Public Sub LogException(ByVal psProcName As String, ByVal psErrorDescription As String)
    End Sub

    Public Sub LogFuncEntry(ByVal psMethodName As String)
        ' GetCurrentMethod names this wrapper itself, so the procedure part is always
        ' "LogFuncEntry". For example, psMethodName "Init" logs " Event Init has fired " followed
        ' by "bsGlobalFunctions:LogFuncEntry".
        GenerateEventLogEntry(SolidCIMLogEnumTypes.SCIMAppLog, clsEventLoggingSCIM.MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, " Event " & psMethodName & " has fired ", EventLogEntryType.Information, clsEventLoggingSCIM.ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)

    End Sub


    Public Sub LogFuncExit(ByVal psMethodName As String)
        GenerateEventLogEntry(SolidCIMLogEnumTypes.SCIMAppLog, clsEventLoggingSCIM.MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " Leaving event handler " & psMethodName, EventLogEntryType.Information, clsEventLoggingSCIM.ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)

    End Sub

    Public Sub LogErrorData(ByVal psErrorData As String)
        ' Recorded as Information, not Error, with the same event ID as the entry and exit
        ' helpers.
        GenerateEventLogEntry(SolidCIMLogEnumTypes.SCIMWCFDiagnostics, clsEventLoggingSCIM.MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " An error has occured in clsManaged_Wrap_ServiceHost.vb. Error data is: " & psErrorData, EventLogEntryType.Information, clsEventLoggingSCIM.ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)

    End Sub

    Public Sub LogDiagnosticData(ByVal psDiagData As String)

        GenerateEventLogEntry(SolidCIMLogEnumTypes.SCIMWCFDiagnostics, clsEventLoggingSCIM.MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " !!!DIAGNOSTIC DATA: " & psDiagData, EventLogEntryType.Information, clsEventLoggingSCIM.ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)

    End Sub

End Class
