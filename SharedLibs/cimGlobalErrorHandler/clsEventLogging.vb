Imports System.Diagnostics

Namespace cimGlobalErrorHandler

    ''' <summary>
    ''' Event log writer of the communication library (002): general, notification and high-service
    ''' entries go to the Windows application log under the source names below. A failed write
    ''' (no rights to create the source, no event log) is swallowed, as in clsEventLoggingSCIM.
    ''' </summary>
    Public Class clsEventLogging

        Public Const GENERAL_SOURCE As String = "Auto-CIM General"
        Public Const HIGH_SERVICE_SOURCE As String = "Auto-CIM High Service"

        Private Sub WriteEntry(ByVal psSource As String, ByVal psMessage As String, ByVal psType As EventLogEntryType)
            Try
                Using oEventLog As New EventLog("Application")
                    oEventLog.Source = psSource
                    oEventLog.WriteEntry(psMessage, psType)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Public Sub EventLog_ACIM_General_Log(ByVal psMethodName As String, ByVal psClassName As String, ByVal psMessage As String)
            WriteEntry(GENERAL_SOURCE, psClassName & ":" & psMethodName & " " & psMessage, EventLogEntryType.Information)
        End Sub

        Public Sub EventLog_ACIM_General_Exception(ByVal psModule As String, ByVal psMethodName As String, ByVal psClassName As String, ByVal psErrorInfo As String)
            WriteEntry(GENERAL_SOURCE, psModule & " " & psClassName & ":" & psMethodName & vbCrLf & psErrorInfo, EventLogEntryType.Error)
        End Sub

        Public Sub EventLog_ACIM_Post_Notification(ByVal psMessage As String)
            WriteEntry(GENERAL_SOURCE, psMessage, EventLogEntryType.Warning)
        End Sub

        Public Sub EventLog_ACIM_High_Service_General_Log(ByVal psMethodName As String, ByVal psClassName As String, ByVal psMessage As String)
            WriteEntry(HIGH_SERVICE_SOURCE, psClassName & ":" & psMethodName & " " & psMessage, EventLogEntryType.Information)
        End Sub

        Public Sub EventLog_ACIM_High_Service_Exception(ByVal psMethodName As String, ByVal psClassName As String, ByVal psErrorInfo As String)
            WriteEntry(HIGH_SERVICE_SOURCE, psClassName & ":" & psMethodName & vbCrLf & psErrorInfo, EventLogEntryType.Error)
        End Sub

        ''' <summary>
        ''' Returns the text the callers pass on to the exception log: where it happened, the
        ''' message of the exception and of each inner exception, and the stack trace.
        ''' </summary>
        Public Function RecordExceptionInfo(ByVal ex As Exception, ByVal psModule As String, ByVal psMethodName As String, ByVal psClassName As String) As String
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Module: " & psModule & "  Class: " & psClassName & "  Method: " & psMethodName)
            Dim inner As Exception = ex
            While inner IsNot Nothing
                sb.AppendLine(inner.GetType().FullName & ": " & inner.Message)
                inner = inner.InnerException
            End While
            If ex IsNot Nothing Then sb.AppendLine(ex.StackTrace)
            Return sb.ToString()
        End Function

    End Class

End Namespace
