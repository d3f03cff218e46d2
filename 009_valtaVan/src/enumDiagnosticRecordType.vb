' A string-valued enumeration: the private constructor lets only this class create values, and
' ToString returns each value's key text.
Option Strict On
Imports System.ComponentModel

Partial Public Class enumDiagnosticRecordType
    Private Key As String

    Private Sub New(ByVal key As String)
        Me.Key = key
    End Sub

    Public Shared ReadOnly ProcEntry As New enumDiagnosticRecordType("Diagnostic_Procedure_Entry")
    Public Shared ReadOnly ProcExit As New enumDiagnosticRecordType("Diagnostic_Procedure_Exit")

    Public Overrides Function ToString() As String
        Return Key
    End Function
End Class
