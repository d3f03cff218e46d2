Imports System.Windows.Forms

Namespace rcGlobalExceptionHandler

    ''' <summary>
    ''' The global error reporter of the suite. Callers catch an exception, turn it into a report with
    ''' ReportErrorToGlobalHandler and hand that report to ReportAndLogError, which logs it and, unless
    ''' the handler was made to suppress dialogs, shows it to the user. Errors are never rethrown.
    ''' </summary>
    Public Class clsExceptionHandler

        Private ReadOnly _SuppressErrorDialogs As Boolean

        Public Sub New(ByVal pbSuppressErrorDialogs As Boolean)
            _SuppressErrorDialogs = pbSuppressErrorDialogs
        End Sub

        ''' <summary>
        ''' Builds the report of an error caught in psClassName.psMethodName.
        ''' </summary>
        Public Function ReportErrorToGlobalHandler(ByVal ex As Exception,
                                                   Optional ByVal psAdditionalInfo As String = "",
                                                   Optional ByVal psClassName As String = "",
                                                   Optional ByVal psMethodName As String = "",
                                                   Optional ByVal pbIsFatal As Boolean = False,
                                                   Optional ByVal psNotes As String = "") As clsGlobalException
            Return New clsGlobalException(ex, psAdditionalInfo, psClassName, psMethodName, pbIsFatal, psNotes)
        End Function

        ''' <summary>
        ''' Writes the report to the trace log and shows it unless dialogs are suppressed.
        ''' </summary>
        Public Sub ReportAndLogError(ByVal poReport As clsGlobalException)
            If poReport Is Nothing Then Exit Sub
            Trace.TraceError(poReport.ToString())
            If Not _SuppressErrorDialogs Then
                MessageBox.Show(poReport.ToString(), "Error in " & poReport.MethodName,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class

End Namespace
