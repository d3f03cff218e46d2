' A string-valued enumeration of log source names: only this class can create values, and
' GenerateEventLogEntry puts the ToString key directly in front of the message text, with no
' separator.
Option Strict On
Imports System.ComponentModel

Partial Public Class enumLogSourceTypes
    Private Key As String

    Private Sub New(ByVal key As String)
        Me.Key = key
    End Sub

    Public Shared ReadOnly ZALRELIOAppLog As New enumLogSourceTypes("ZALRELIO_Automation_Application_Log")
    Public Shared ReadOnly ZALRELIOManagedAssem As New enumLogSourceTypes("ZALRELIO_Managed_Assemblies")
    Public Shared ReadOnly RCIMWCFTransmitter As New enumLogSourceTypes("ZALRELIO_WCF_Transmitter")
    Public Shared ReadOnly RCIMWCFDiagnostics As New enumLogSourceTypes("ZALRELIO_WCF_Diagnostics")
    Public Shared ReadOnly ZALRELIOMacroBuilder As New enumLogSourceTypes("ZALRELIO_Macro_Builder")

    Public Overrides Function ToString() As String
        Return Key
    End Function

End Class
