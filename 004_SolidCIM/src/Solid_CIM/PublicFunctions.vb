' Holds one shared settings object and shows message boxes only when its debug mode is on.
Option Explicit On

Imports scWCFCommonIntf

Namespace Solid_CIM
Module PublicFunctions
    Friend objCommonSettings As clsCommonSettings = New clsCommonSettings
    Public Sub dMsgBox(psMsg As String)
        If objCommonSettings.DebugMode = True Then
            MsgBox(psMsg)
        End If
    End Sub
End Module
End Namespace
