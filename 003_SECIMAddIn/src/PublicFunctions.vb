' Shows a message box only when the shared common settings report debug mode.
Imports System.Diagnostics.EventLog
Module PublicFunctions

    Friend objCommonSettings As New scWCFCommonIntf.clsCommonSettings()
    Public Sub dMsgBox(ByVal psMsg As String)
        If objCommonSettings.DebugMode = True Then
            MsgBox(psMsg)
        End If
    End Sub

End Module
