Option Strict On
Option Explicit On

Public Class clsEventLogging

    ''' <summary>
    ''' Every helper below reports this name as the module, whichever file calls it.
    ''' </summary>
    Const MODULE_NAME As String = "bsGlobalFunctions"

    Public Enum ZALRELIO_Event_ID
        'Application Event Log IDs 1000 to 1099
        'Manage.NET Assembly Event IDs 1000 - 1035
        RCIMMANAGEDNETASSEMINITITIALIZE = 1000
        RCIMMANAGEDNETASSEMTERMINATION = 1001
        RCIMMANAGEDNETASSEMCLASSINSTANTIATE = 1002
        RCIMMANAGEDNETASSEMCLASSDISPOSE = 1003
        RCIMMANAGEDNETASSEMDIAGNOSTIC = 1004

        'WCFTransmitter IDs 1100s
        TRANSMITTER_START_ATTEMPT = 1100
        TRANSMITTER_START_SUCCESS = 1101
        TRANSMITTER_CHANNEL_INFORMATION = 1102

        'WCFTransmitter IDs 1300s
        TRANSMITTER_START_FAIL = 1301
    End Enum

    '''<summary>
    ''' Puts an entry into the the configured named event log file.
    ''' </summary>
    ''' <param name="SourceName">The name of the publisher of the event, for example, "ZALRELIO Automation Application Log". See enumLogSourceTypes enumeration for legal values.</param>
    ''' <param name="psModule">The module where the event occurred.</param>
    ''' <param name="psProc">The procedure where the event occurred.</param>
    ''' <param name="psMessage">The message to be written to the actual event log.</param>
    ''' <param name="psMessageType">The type of detail contained in the log file entry being created.</param>
    ''' <param name="psEntryID">An ID for the type of detail contained in the log file entry being created. See ZALRELIO_Event_ID enumeration for legal IDs.</param>
    ''' <remarks>ModificationHistory-
    ''' 01/22/09 refactored for incorporation into ZALRELIO Rel. 5.0 Phase 3 </remarks>
    Public Sub GenerateEventLogEntry(SourceName As enumLogSourceTypes, psModule As String, psProc As String, psMessage As String, psMessageType As System.Diagnostics.EventLogEntryType, psEntryID As ZALRELIO_Event_ID)
        Dim ZALRELIOEventLog As New System.Diagnostics.EventLog
        ' Used as the event source; the empty Catch discards any failure, such as an unregistered
        ' source, so logging never throws to the caller.
        Dim csCustomLogName As String = "BraviNor Software Diagnostic Logs"
        Try
            ' Module and procedure go on a new line after the message, e.g. "Disk full" then
            ' "bsGlobalFunctions:LogFuncEntry".
            psMessage = psMessage & vbCrLf & psModule & ":" & psProc
            ZALRELIOEventLog.Source = csCustomLogName
            ' The source key is joined with no separator, e.g. "ZALRELIO_Automation_Application_Log
            ' Event Foo has fired ".
            ZALRELIOEventLog.WriteEntry(SourceName.ToString & psMessage, psMessageType)
        Catch ex As Exception
        Finally
            ' Runs on success and failure, so the EventLog created for each call is always
            ' disposed.
            ZALRELIOEventLog.Dispose()
            ZALRELIOEventLog = Nothing
        End Try
    End Sub

    Sub LogEntry(ByVal psProcName As String)

    End Sub

    Sub LogExit(ByVal psProcName As String)

    End Sub

    Sub LogException(ByVal psProcName As String, ByVal psErrorDescription As String)

    End Sub

    Sub LogFuncEntry(ByVal psMethodName As String)
        ' GetCurrentMethod gives this helper's own name, so the caller's name appears only through
        ' psMethodName.
        GenerateEventLogEntry(enumLogSourceTypes.ZALRELIOAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " Event " & psMethodName & " has fired ", EventLogEntryType.Information, ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)
    End Sub

    Sub LogFuncExit(ByVal psMethodName As String)
        GenerateEventLogEntry(enumLogSourceTypes.ZALRELIOAppLog, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " Leaving event handler " & psMethodName, EventLogEntryType.Information, ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)
    End Sub

    Sub LogErrorData(ByVal psErrorData As String)
        GenerateEventLogEntry(enumLogSourceTypes.RCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " An error has occured in clsManaged_Wrap_ServiceHost.vb. Error data is: " & psErrorData, EventLogEntryType.Error, ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)
    End Sub

    Sub LogDiagnosticData(ByVal psDiagData As String)
        GenerateEventLogEntry(enumLogSourceTypes.RCIMWCFDiagnostics, MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod.Name, " !!!DIAGNOSTIC DATA: " & psDiagData, EventLogEntryType.Information, ZALRELIO_Event_ID.RCIMMANAGEDNETASSEMINITITIALIZE)
    End Sub

End Class
