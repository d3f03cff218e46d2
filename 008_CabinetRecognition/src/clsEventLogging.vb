' Event-log support: numbered event IDs, a logger taking source, message, entry type and ID, and
' two typesafe-enumeration classes limited to their shared instances.
Imports System.Runtime.CompilerServices
Imports System.Diagnostics

Public Class clsEventLogging

    ''' <summary>
    ''' IDs group by range: 1000s for assembly lifecycle and diagnostics, 1100s for transmitter
    ''' start and channel details, 1301 for a failed start.
    ''' </summary>
    Enum ZALRELIO_Event_ID
        'Start   Now    End    Description / Additional Notes
        'Reserved 1 - 999
        'All Source logs have these five events
        RCIMMANAGEDNETASSEMINITITIALIZE = 1000       '1000 - 1099
        RCIMMANAGEDNETASSEMTERMINATION = 1001        '1000 - 1099
        RCIMMANAGEDNETASSEMCLASSINSTANTIATE = 1002   '1000 - 1099
        RCIMMANAGEDNETASSEMCLASSDISPOSE = 1003       '1000 - 1099
        RCIMMANAGEDNETASSEMDIAGNOSTIC = 1004


        TRANSMITTER_START_ATTEMPT = 1100
        TRANSMITTER_START_SUCCESS = 1101
        TRANSMITTER_CHANNEL_INFORMATION = 1102


        TRANSMITTER_START_FAIL = 1301

    End Enum

    ''' <summary>
    ''' The entry type is the standard System.Diagnostics EventLogEntryType, while the source and ID
    ''' use this file's own types.
    ''' </summary>
    Public Sub GenerateEventLogEntry(SourceName As enumLogSourceTypes, psMessage As String, _
                                     psMessageType As EventLogEntryType, _
                                     psEntryID As ZALRELIO_Event_ID)

    End Sub

    Public Sub LogDiagnosticData(psDiagData As String)


    End Sub

End Class


''' <summary>
''' The Private constructor runs only for Shared fields, so CommCentAppLog is the only source value;
''' ToString yields the full type name.
''' </summary>
Public Class enumLogSourceTypes
    Private Sub New(ByVal pvTypeID As Integer)
        'This is just to support enumeration of
        'typesafe enumerations
    End Sub

    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function

    Public Shared ReadOnly CommCentAppLog As New enumLogSourceTypes(4)

End Class

Public Class enumDiagnosticRecordType
    Private Sub New(ByVal pvTypeID As Integer)
        'This is just to allow typesafe enumerations

    End Sub

    Public Overrides Function ToString() As String

    End Function


    ''' <summary>
    ''' ProcEntry and ProcExit are the two record kinds, constructed with IDs 1 and 2.
    ''' </summary>
    Public Shared ReadOnly ProcEntry As New enumDiagnosticRecordType(1)
    Public Shared ReadOnly ProcExit As New enumDiagnosticRecordType(2)

End Class
