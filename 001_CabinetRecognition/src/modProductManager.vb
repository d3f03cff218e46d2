Imports scWebUpdater.clsProductManagerShared
Imports scWCFCommonIntf

Module modProductManager
    Friend objCommonSettings As New clsCommonSettings
    'Important! : each time you update the application, increase the Update Manager Build by 1 so that the update manager
    'knows how to check the updates and which updates it needs to download and install. Use 5 digits and insert zeros before the actual version.
    'For example, the version 3 needs to be entered as 00003.
    Private _UpdateManagerMajorVersion As Integer = 8
    Private _UpdateManagerMajorRevisionVersion As Integer = 0
    Private _UpdateManagerMinorVersion As Integer = 1
    Private _UpdateManagerMinorRevisionVersion As Integer = 71
    Private _ApplicationGUID As String = "8a304c04-b426-4d0f-9d9a-155e3fc2b149"
    ''' <summary>
    ''' MajorRevision and MinorRevision are the high and low 16 bits of the assembly Revision, so
    ''' Build is not part of this string. The result always ends with a dot.
    ''' </summary>
    Private _ApplicationBuildVersion As String = CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.MajorRevision) & "." & CStr(My.Application.Info.Version.Minor) & "." & CStr(My.Application.Info.Version.MinorRevision) & "."
    Private mApplicationVersion As String = UpdateManagerMajorVersion.ToString & "." & UpdateManagerMajorRevisionVersion.ToString & "." & UpdateManagerMinorVersion.ToString & "." & UpdateManagerMinorRevisionVersion.ToString
    Private _bHandlersAdded As Boolean = False
    ''' <summary>
    ''' Stays False until the editor raises its first entering-quiescent event.
    ''' </summary>
    Private _bIsQuiescent As Boolean = False
    Public ReadOnly Property ApplicationGUID As String
        Get
            Return _ApplicationGUID
        End Get
    End Property
    Public ReadOnly Property ApplicationVersion
        Get
            Return "Version " & mApplicationVersion
        End Get
    End Property
    Public ReadOnly Property ApplicationBuildVersion
        Get
            Return _ApplicationBuildVersion
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMajorVersion
        Get
            Return _UpdateManagerMajorVersion
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMajorRevisionVersion
        Get
            Return _UpdateManagerMajorRevisionVersion
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMinorVersion
        Get
            Return _UpdateManagerMinorVersion
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMinorRevisionVersion
        Get
            Return _UpdateManagerMinorRevisionVersion
        End Get
    End Property
    'Set this to true to enable action handling for entering and leaving quiescent state for long running non-transactable commands.
    Public Property bHandlersAdded As Boolean
        Get
            Return _bHandlersAdded
        End Get
        Set(value As Boolean)
            _bHandlersAdded = value
        End Set
    End Property
    Public Property bIsQuiescent As Boolean
        Get
            Return _bIsQuiescent
        End Get
        Set(value As Boolean)
            _bIsQuiescent = value
        End Set
    End Property
    ''' <summary>
    ''' Only sets the flag, so commands must check bIsQuiescent before acting.
    ''' </summary>
    Friend Sub HandleEnteringQuiescentState(ByVal sender As Object, ByVal e As System.EventArgs)
        bIsQuiescent = True

    End Sub
    Friend Sub HandleLeavingQuiescentState(ByVal sender As Object, ByVal e As System.EventArgs)
        bIsQuiescent = False
    End Sub
End Module
