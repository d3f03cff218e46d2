Namespace rcGlobalExceptionHandler

    ''' <summary>
    ''' One error report made by clsExceptionHandler.ReportErrorToGlobalHandler: the exception and where it was caught.
    ''' </summary>
    Public Class clsGlobalException

        Public ReadOnly Property Exception As Exception
        Public ReadOnly Property AdditionalInfo As String
        Public ReadOnly Property ClassName As String
        Public ReadOnly Property MethodName As String
        Public ReadOnly Property IsFatal As Boolean
        Public ReadOnly Property Notes As String
        ''' <summary>
        ''' Set once in the constructor from the local clock, so it records when
        ''' ReportErrorToGlobalHandler built the report, not when ReportAndLogError wrote or showed
        ''' it.
        ''' </summary>
        Public ReadOnly Property TimeStamp As DateTime

        Public Sub New(ByVal ex As Exception, ByVal psAdditionalInfo As String, ByVal psClassName As String,
                       ByVal psMethodName As String, ByVal pbIsFatal As Boolean, ByVal psNotes As String)
            Exception = ex
            AdditionalInfo = psAdditionalInfo
            ClassName = psClassName
            MethodName = psMethodName
            IsFatal = pbIsFatal
            Notes = psNotes
            TimeStamp = DateTime.Now
        End Sub

        ''' <summary>
        ''' Writes its lines in a fixed order: the time with Class.Method, then the type and message
        ''' of the outer exception only (inner exceptions are not walked, unlike
        ''' RecordExceptionInfo), then the additional info, the notes and the stack trace. Null or
        ''' empty parts are left out, but the header line is always written; it ends in " ." when
        ''' both names are empty.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine(TimeStamp.ToString("yyyy-MM-dd HH:mm:ss") & " " & ClassName & "." & MethodName)
            If Exception IsNot Nothing Then
                sb.AppendLine(Exception.GetType().FullName & ": " & Exception.Message)
            End If
            If Not String.IsNullOrEmpty(AdditionalInfo) Then sb.AppendLine(AdditionalInfo)
            If Not String.IsNullOrEmpty(Notes) Then sb.AppendLine(Notes)
            ' StackTrace is Nothing for an exception that was created but never thrown, hence the
            ' second check.
            If Exception IsNot Nothing AndAlso Exception.StackTrace IsNot Nothing Then sb.AppendLine(Exception.StackTrace)
            Return sb.ToString()
        End Function

    End Class

End Namespace
