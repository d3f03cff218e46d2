''' <summary>
''' The SCIM log sources and event IDs that the add-ins' and the plug-in's event-log writers pass.
''' </summary>
Partial Public Class enumLogSourceTypes
    Public Shared ReadOnly SCIMAppLog As New enumLogSourceTypes("SCIM_Application_Log")
    Public Shared ReadOnly SCIMWCFTransmitter As New enumLogSourceTypes("SCIM_WCF_Transmitter")
    Public Shared ReadOnly SCIMWCFDiagnostics As New enumLogSourceTypes("SCIM_WCF_Diagnostics")
End Class

Partial Public Class enumDiagnosticRecordType
    Public Enum SCIM_Event_ID
        'Application Event Log IDs 1000 to 1099
        ApplicationInfo = 1000
        ApplicationInfoEntry = 1001
        Proc_Entry_Event_ID = 1002
        Proc_Exit_Event_ID = 1003

        'WCFTransmitter IDs 1100s
        SCIMWCFTransmitter_FunctionEntry = 1100

        'Host add-in monitor IDs 1200s
        Solidworks_Event_Monitor_Info = 1200
    End Enum
End Class
