' Wraps a duplex WCF named-pipe channel to an AutoCAD-side host. Outgoing requests go through the
' Commands proxy, and the host's callbacks arrive on this same object through
' IWCFACADManagedAssmCallbacks, where most are re-raised as .NET events for the application.
' Nearly every outgoing method first checks NoWcf and/or the connected flag and the proxy, and
' returns a default value instead of calling when a check fails. Connection state is shared with
' the inherited base class: the factory's Closed and Faulted handlers clear it and rebuild the
' channel while transmitting, and the host's contact and heartbeat callbacks set it again. A
' heartbeat watchdog records the time of the host's last manual heartbeat, and the first heartbeat
' after each connection or timeout starts a 10-second timer that raises
' HostCommunicationTimeoutEvent once more than 120 seconds pass without another.
Imports System.ServiceModel

Public Class ACADManagedAssmClient
    Inherits drareDex.BravinorWCFClient
    Implements drareDex.IWCFACADManagedAssmCallbacks

#Region "Declarations of ACADManagedAssm Client Properties"
    Public WithEvents tmAutoCADKillTimer As New System.Timers.Timer
    ''' <summary>
    ''' When True, most calls below skip the host and return an empty or default value. GetVar and
    ''' GetLispVar then return an empty string rather than their disconnected defaults.
    ''' </summary>
    Public Property NoWcf As Boolean = False
    Private WithEvents Commands As IWCFACADManagedAssm
    ''' <summary>
    ''' Declared WithEvents, so assigning a new factory in CreateChannel detaches the Closed,
    ''' Faulted and other handlers from the old factory and attaches them to the new one.
    ''' </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFACADManagedAssm)
    Private Property AutoCADKillID As Integer = 0
#End Region
#Region "ACADManaged Client Events"
    Public Event PartCutEvent(ByVal partGUID As String)
    Public Event PartSequencedEvent(ByVal partGUID As String)
    Public Event CutCompleteEvent()
    Public Event MaterialNestedEvent(ByVal matCode As String)
    Public Event MaterialSequencedEvent(ByVal matCode As String)
    Public Event AcadProcessingCompleteEvent()
    Public Event SetSinglePartPrefixEvent(ByVal prefix As String)
    Public Event SetSinglePartSuffixEvent(ByVal suffix As String)
    Public Event SetWinstoreCIXLocationEvent(ByVal winstoreCIXLoc As String)
    Public Event SetWinstoreActive(ByVal winstoreActive As Boolean)
    Public Event SetWinstoreCCActive(ByVal winstoreActive As Boolean)
    Public Event SetWinstoreJobSubFolderRequiredEvent(ByVal subFolderRequired As Boolean)
    Public Event SetWinstoreMaterialXMLLocationEvent(ByVal winstoreXMLLoc As String)
    Public Event SetWinstoreLabelXMLLocationEvent(ByVal winstoreXMLLoc As String)
    Public Event SetWinstoreImagesLocationEvent(ByVal winstoreImagesLoc As String)
    Public Event SetWinstoreMNOXMLLocationEvent(ByVal winstoreMNOXMLLoc As String)
    Public Event SetWinstoreDatLocationEvent(ByVal winstoreMNOXMLLoc As String)
    Public Event SetWinstoreBatLocationEvent(ByVal winstoreMNOXMLLoc As String)
    Public Event ProcessJob_Forwarder(ByVal jobFolder As String)
    Public Event SetConfiguration_forwarder()
    Public Event SetNodeType_forwarder()
    Public Event UpdateACIMProgress_Forwarder(ByVal dProgress As Double, ByVal sProcess As String, ByVal sStatusMessage As String)
    Public Event UpdateZALRELIOTotalProgress_Forwarder(ByVal dProgress As Double, ByVal sProcess As String, ByVal Automation_CurrentJob As Integer, ByVal Automation_TotalJobs As Integer)
    Public Event AutomationReadyStatus_Forwarder(ByVal bAutomationReady As Boolean)
    Public Event AutomationCommMessage_Forwarder(ByVal message As String, color As Integer)
    Public Event RecordLabelPointEvent(ByVal partname As String, ByVal pt As Double())
    Public Event AutomationJobFinish_Forwarder(ByVal JobPass As String, ByVal FailureNotes As String, ByVal bInfrastructureFail As Boolean)
    Public Event AutomationExceptionData_Forwarder(ByVal sMessage As String)
    Public Event SendAutoCIMStatusMessage_Forwarder(ByVal message As String)
    Public Event SendAutomationOutputFoldertoACIM_Forwarder(ByVal outputfolder As String)
    Public Event PostWordEvent(ByVal var As String, value As String)
#End Region
#Region "ACADManagedAssmHostCommMonitoring"
#Region "***Declarations***"
    ''' <summary>
    ''' Local time of the latest manual heartbeat. It is written inside a Task.Run in
    ''' SendManualHeartBeat and read by the timer's Elapsed handler, which runs on a thread-pool
    ''' thread.
    ''' </summary>
    Protected _LastHeartBeatReceived As DateTime
    ''' <summary>
    ''' False until the first heartbeat after a connection or a timeout. Closed, Faulted and the
    ''' timeout handler all clear it, so the next heartbeat restarts the watchdog timer.
    ''' </summary>
    Protected _FirstHeartBeatReceived As Boolean = False
    Public ReadOnly Property FirstHeartBeatReceived As Boolean
        Get
            Return _FirstHeartBeatReceived
        End Get
    End Property
    Public ReadOnly Property LastHeartBeatReceived As DateTime
        Get
            Return _LastHeartBeatReceived
        End Get
    End Property
#Region "***Events***"
    Public Event ReceivedMessageEvent(ByVal message As String)
    Public Event HostCommunicationTimeoutEvent()
#End Region
#End Region
    ''' <summary>
    ''' Started with a 10000 ms interval by the first heartbeat. Because AutoReset defaults to True,
    ''' it keeps firing every 10 seconds until HostHeartBeatTimeout stops it.
    ''' </summary>
    Protected WithEvents HostManualHeartbeatTimer As New System.Timers.Timer
#End Region
#Region "Constructor"
    Public Sub New(ByVal ServiceChannel As String, Optional ByVal noWcf As Boolean = True)
        MyBase.New(ServiceChannel, True, "ACAD Managed Assm")
    End Sub
#End Region
#Region "***Channel Creation***"
    ''' <summary>
    ''' Builds an unsecured named-pipe binding and passes Me as the callback instance, so host
    ''' callbacks land on this object's interface methods. It then creates the proxy and hands both
    ''' the factory and the proxy to the base's ReinitializePipe.
    ''' </summary>
    Protected Overrides Sub CreateChannel(ByVal ServiceChannel As String)
        Dim m_bind As New NetNamedPipeBinding(NetNamedPipeSecurityMode.None)
        ' All four binding timeouts are 30 minutes, so a single host call can run that long before
        ' the channel reports a timeout.
        m_bind.CloseTimeout = New TimeSpan(0, 30, 0)
        m_bind.OpenTimeout = New TimeSpan(0, 30, 0)
        m_bind.SendTimeout = New TimeSpan(0, 30, 0)
        m_bind.ReceiveTimeout = New TimeSpan(0, 30, 0)
        Me.channelFactory = New DuplexChannelFactory(Of IWCFACADManagedAssm)(Me, m_bind, New EndpointAddress(clientServiceChannel))
        Me.Commands = Me.channelFactory.CreateChannel()
        Me.ReinitializePipe(Me.channelFactory, Me.Commands)
    End Sub
#End Region
    Public Sub SetDisconnected()
        Me._connected = False
    End Sub
    ''' <summary>
    ''' Clears both connection flags and announces inactivity first. Then, if still transmitting, it
    ''' builds a fresh factory and proxy and restarts transmission; because of WithEvents, this
    ''' handler then follows the new factory.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closed
        Me._connected = False
        Me._FirstHeartBeatReceived = False

        Me.RaiseConnectionInactiveEvent()
        If Me.Transmitting Then
            Me.CreateChannel(Me.clientServiceChannel)
            Me.StartTransmittingAsync()
        End If

    End Sub
    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closing
    End Sub
    ''' <summary>
    ''' Same resets as the Closed handler, but the channel is rebuilt through RecreateChannel before
    ''' the inactive event is raised, not after.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Faulted
        Me._connected = False
        Me._FirstHeartBeatReceived = False
        If Me.Transmitting Then
            Me.RecreateChannel()
        End If
        Me.RaiseConnectionInactiveEvent()
    End Sub
    Protected Overridable Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opened
    End Sub
    Protected Overridable Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opening
    End Sub

    ''' <summary>
    ''' Sent only when connected and the proxy exists; otherwise the request is silently dropped.
    ''' </summary>
    Public Sub ClientInitiatedHostShutdown()
        If Me.connected And Not Me.Commands Is Nothing Then
            Me.Commands.ClientInitiatedHostShutdown()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty list rather than Nothing when not connected, so callers can iterate the
    ''' result without a null check.
    ''' </summary>
    Public Function GetPrimKnow(ByVal psFilename As String) As List(Of String)

        Dim returnValue As List(Of String) = New List(Of String)
        If Me.connected And Not Me.Commands Is Nothing Then
            returnValue = Me.Commands.GetPrimKnow(psFilename)
        End If
        Return returnValue

    End Function

    Public Function ReturnMaxDimOfPart(ByVal partname As String, ByVal objOutsideLayerList As Queue(Of String), ByVal outsideLayerPrefix As String) As Acad3DPointV2

        Dim returnValue As Acad3DPointV2
        If Me.connected And Not Me.Commands Is Nothing Then
            returnValue = Me.Commands.ReturnMaxDimensions(partname, objOutsideLayerList, CBool(outsideLayerPrefix))
        End If
        Return returnValue

    End Function

    ''' <summary>
    ''' Also gated by NoWcf. Listeners receive the inactive event before the terminate request is
    ''' sent to the host.
    ''' </summary>
    Public Sub TerminateACAD()
        If Me.connected And Not Me.Commands Is Nothing AndAlso Not Me.NoWcf Then
            Me.RaiseConnectionInactiveEvent()
            Me.Commands.TerminateACAD()
        End If
    End Sub

    Public Sub ShowACAD()
        If Me.connected And Not Me.Commands Is Nothing AndAlso Not Me.NoWcf Then
            Me.Commands.Visible(True)
        End If
    End Sub

    Public Sub HideACAD()
        If Me.connected And Not Me.Commands Is Nothing AndAlso Not Me.NoWcf Then
            Me.Commands.Visible(False)
        End If
    End Sub
    ''' <summary>
    ''' True means only that the request was sent to the host, not that the window state changed.
    ''' False means a guard failed and nothing was sent.
    ''' </summary>
    Public Function MinimizeWindow() As Boolean
        If Me.connected And Not Me.Commands Is Nothing AndAlso Not Me.NoWcf Then
            Me.Commands.MinimizeWindow()
            Return True
        End If
        Return False
    End Function
    Public Function MaximizeWindow() As Boolean
        If Me.connected And Not Me.Commands Is Nothing AndAlso Not Me.NoWcf Then
            Me.Commands.MaximizeWindow()
            Return True
        End If
        Return False
    End Function

    Public Function RunJob(ByVal psJobGUID As String, ByVal psFileDia As Integer, ByVal psCmdDia As Integer, Optional ByVal partGUID As String = "")
        If Me.connected And Not Me.Commands Is Nothing Then
            Me.Commands.RunJob(psJobGUID, psFileDia, psCmdDia, partGUID)
        End If
    End Function
    Public Function WriteAnestArgFile(ByVal anestArgs As ANESTArgs)
        If Me.connected And Not Me.Commands Is Nothing Then
            Me.Commands.WriteANESTArgFile(anestArgs)
        End If
    End Function

    ''' <summary>
    ''' NoWcf is checked before the connection. In both cases the result is an empty list rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetPartLayers(ByVal psFileName As String) As List(Of String)
        Dim returnValue As New List(Of String)
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                returnValue = Me.Commands.GetPartLayers(psFileName)
            End If
        End If
        Return returnValue
    End Function
    Public Sub ExecuteDynamicVars(ByVal psVars As String, ByVal bFirstTime As Boolean)
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.ExecuteDynamicVars(psVars, bFirstTime)
            End If
        End If
    End Sub

    Public Sub ExecuteTaggedVars(ByVal psVars As String, ByVal bFirstTime As Boolean)
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.ExecuteTaggedVars(psVars, bFirstTime)
            End If
        End If
    End Sub
    Public Sub ExecuteZALRELIOImageMaker(ByVal strPath As String)
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.ExecuteZALRELIOImageMaker(strPath)
            End If
        End If
    End Sub

    Public Sub InitMacroCatchDynamicVars()
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.InitMacroCatchDynamicVars()
            End If
        End If
    End Sub

    Public Sub AddDocumentLevelEvents()
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.AddDocumentLevelEvents()
            End If
        End If
    End Sub

    Public Sub InitMacroCatchTaggedVars()
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                Me.Commands.InitMacroCatchTaggedVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends ".$PP" to the host's answer, so a host value of "ABC" becomes "ABC.$PP". When NoWcf
    ''' is set or the channel is not connected, it returns an empty string without any suffix.
    ''' </summary>
    Public Function GetPost(ByVal psFileName As String) As String

        Dim returnValue As String = ""
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                returnValue = Me.Commands.GetPost(psFileName) & ".$PP"
            End If
        End If

        Return returnValue

    End Function

    ''' <summary>
    ''' Three outcomes are possible: an empty string when NoWcf is set, the literal "nothing" when
    ''' not connected or the proxy is missing, or otherwise the host's value.
    ''' </summary>
    Public Function GetVar(ByVal psString As String) As String

        Dim returnValue As String = "nothing"
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                returnValue = Me.Commands.GetVariable(psString)
            End If
        Else
            Return ""
        End If
        Return returnValue

    End Function

    ''' <summary>
    ''' Same pattern as GetVar: an empty string under NoWcf, the literal "nil" when not connected,
    ''' or otherwise the host's value.
    ''' </summary>
    Public Function GetLispVar(ByVal psString As String) As String

        Dim returnValue As String = "nil"
        If Me.NoWcf = False Then
            If Me.connected And Not Me.Commands Is Nothing Then
                returnValue = Me.Commands.GetLISPVariable(psString)
            End If
        Else
            Return ""
        End If
        Return returnValue

    End Function

    ''' <summary>
    ''' This method, and those through RunSequencer, check only NoWcf and not the connected flag, so
    ''' with NoWcf False they rely on CreateChannel having already set Commands.
    ''' </summary>
    Public Sub MacroEditorCall(ByVal strPath As String)
        If Me.NoWcf = False Then
            Me.Commands.MacroEditorCall(strPath)
        End If


    End Sub

    Public Function DoesScrapKnowledgeExist(ByVal psFileName As String) As Boolean
        Dim returnValue As Boolean = False
        If Me.NoWcf = False Then
            returnValue = Me.Commands.DoesScrapKnowledgeExist(psFileName)
        End If
        Return returnValue
    End Function

    Public Function GetTextEntities(ByVal psFileName As String) As valtaVan.ZALRELIO_Shared_Datatypes.TextEntity
        Dim returnValue As New valtaVan.ZALRELIO_Shared_Datatypes.TextEntity

        If Me.NoWcf = False Then
            returnValue = Me.Commands.GetTextEntities(psFileName)
        End If

        Return returnValue

    End Function


    ''' <summary>
    ''' When NoWcf is True, the local is never assigned, so the function returns Nothing.
    ''' </summary>
    Public Function CreateDWGFromMPR(ByVal psFileName As String) As Dictionary(Of String, String)
        Dim returnValue As Dictionary(Of String, String)

        If Me.NoWcf = False Then
            returnValue = Me.Commands.CreateDWGFromMPR(psFileName)
        End If

        Return returnValue
    End Function
    ''' <summary>
    ''' With NoWcf True, execution falls through to End Function and returns False, the Boolean
    ''' default.
    ''' </summary>
    Public Function IsVisible() As Boolean
        If Me.NoWcf = False Then
            Return Me.Commands.IsVisible()
        End If
    End Function
    ''' <summary>
    ''' Returns the host's result, or False when NoWcf skips the call.
    ''' </summary>
    Public Function SendCommand(ByVal command As String) As Boolean
        Dim result As Boolean = False
        If Me.NoWcf = False Then
            result = Me.Commands.ActiveDocSendCommand(command)
        End If
        Return result
    End Function
    Public Sub RunSequencer()
        If Me.NoWcf = False Then
            Me.Commands.RunSequencer()
        End If
    End Sub

    ''' <summary>
    ''' Marks the shutdown as announced by the host and the channel as disconnected.
    ''' HostNotifiedChannelShutdown is cleared again only by the first heartbeat after the host
    ''' returns.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFACADManagedAssmCallbacks.HostInitiatedShutdown
        Me.HostNotifiedChannelShutdown = True
        Me._connected = False
        Me.RaiseConnectionInactiveEvent()

    End Sub

    Private Sub IWCFACADManagedAssmCallbacks_HeartBeatReceived() Implements IWCFACADManagedAssmCallbacks.HeartBeatReceived

    End Sub


    ''' <summary>
    ''' The work runs in Task.Run, so the callback returns to the host without waiting, and any
    ''' exception inside the task is caught and dropped. Every heartbeat sets connected and stamps
    ''' the time. Only the first one after a reset also clears HostNotifiedChannelShutdown and
    ''' starts the 10-second watchdog.
    ''' </summary>
    Private Sub IWCFACADManagedAssmCallbacks_SendManualHeartBeat() Implements IWCFACADManagedAssmCallbacks.SendManualHeartBeat

        System.Threading.Tasks.Task.Run(Of Boolean)(Function()
                                                        Try
                                                            Me._connected = True
                                                            If Not Me.FirstHeartBeatReceived Then
                                                                Me.HostNotifiedChannelShutdown = False
                                                                Me._FirstHeartBeatReceived = True
                                                                Me.HostManualHeartbeatTimer.Interval = 10000.0
                                                                Me.HostManualHeartbeatTimer.Start()
                                                            End If

                                                            Me._LastHeartBeatReceived = Now
                                                        Catch ex As Exception

                                                        End Try
                                                        Return True
                                                    End Function)

    End Sub

    ''' <summary>
    ''' Elapsed time is whole minutes times 60 plus the seconds component, so fractional seconds are
    ''' dropped. For example, 2 min 0.9 s gives 120, which does not exceed 120, while 2 min 1 s
    ''' gives 121 and raises the event. Because the check runs every 10 seconds, the event comes
    ''' roughly 121 to 131 seconds after the last heartbeat.
    ''' </summary>
    Private Sub HostManualHeartbeatTimerTimeout() Handles HostManualHeartbeatTimer.Elapsed
        Dim CommunicationTimeout = 120
        Dim CurrentTimeout As Integer
        Dim Minutes = CInt(Math.Truncate(Now.Subtract(Me._LastHeartBeatReceived).TotalMinutes))
        Dim Seconds = Now.Subtract(Me._LastHeartBeatReceived).Seconds
        CurrentTimeout = (Minutes * 60) + Seconds
        If CurrentTimeout > CommunicationTimeout Then
            RaiseEvent HostCommunicationTimeoutEvent()
        End If
    End Sub
    ''' <summary>
    ''' This class handles its own timeout event by stopping the watchdog, so the event is raised
    ''' once per outage. It also resets _FirstHeartBeatReceived, so the next heartbeat starts the
    ''' timer again.
    ''' </summary>
    Protected Sub HostHeartBeatTimeout() Handles Me.HostCommunicationTimeoutEvent
        If Me.HostManualHeartbeatTimer.Enabled Then
            Me.HostManualHeartbeatTimer.Stop()
        End If
        Me._FirstHeartBeatReceived = False
    End Sub
    ''' <summary>
    ''' Only sets the connected flag; the message text is not used.
    ''' </summary>
    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFACADManagedAssmCallbacks.ContactReceived
        Me._connected = True
    End Sub
    Private Sub IWCFACADManagedAssmCallbacks_SendingErrorData(ByVal sMessage As String) Implements IWCFACADManagedAssmCallbacks.SendingErrorData

    End Sub

    ''' <summary>
    ''' Forwards the host's message and colour code unchanged to AutomationCommMessage_Forwarder
    ''' subscribers.
    ''' </summary>
    Private Sub IWCFACADManagedAssmCallbacks_SendingMessage(ByVal sMessage As String, ByVal color As Integer) Implements IWCFACADManagedAssmCallbacks.SendingMessage
        RaiseEvent AutomationCommMessage_Forwarder(sMessage, color)
    End Sub

    ''' <summary>
    ''' Passes the part name and the point array through to RecordLabelPointEvent as received.
    ''' </summary>
    Private Sub IWCFACADManagedAssmCallbacks_RecordPoint(partname As String, pt() As Double) Implements IWCFACADManagedAssmCallbacks.RecordPoint
        RaiseEvent RecordLabelPointEvent(partname, pt)
    End Sub


    ''' <summary>
    ''' Like SendManualHeartBeat, this work runs on a worker task with exceptions swallowed. It sets
    ''' connected and raises the base's connection-active event.
    ''' </summary>
    Private Sub IWCFACADManagedAssmCallbacks_ContactConfirmed(ByVal bConfirmed As Boolean) _
                                     Implements IWCFACADManagedAssmCallbacks.ContactConfirmed
        System.Threading.Tasks.Task.Run(Of Boolean)(Function()
                                                        Try
                                                            Me._connected = True
                                                            Me.RaiseConnectionActiveEvent()
                                                        Catch ex As Exception

                                                        End Try
                                                        Return True
                                                    End Function)

    End Sub
    ''' <summary>
    ''' Returns its argument unchanged, so a call from the host completes a round trip with the same
    ''' string.
    ''' </summary>
    Private Function IWCFACADManagedAssmCallbacks_ReturnString(ByVal psInputString As String) As String Implements IWCFACADManagedAssmCallbacks.ReturnString
        Return psInputString
    End Function

    ''' <summary>
    ''' This callback and the forwarding ones below raise their events synchronously on the thread
    ''' that delivers the callback, with no Task.Run. Handlers that touch UI must marshal to the UI
    ''' thread themselves.
    ''' </summary>
    Public Sub PartCut(ByVal partGUID As String) Implements IWCFACADManagedAssmCallbacks.PartCut
        RaiseEvent PartCutEvent(partGUID)
    End Sub

    Public Sub PartSequenced(ByVal partGUID As String) Implements IWCFACADManagedAssmCallbacks.PartSequenced
        RaiseEvent PartSequencedEvent(partGUID)
    End Sub

    Public Sub CutComplete() Implements IWCFACADManagedAssmCallbacks.CutComplete
        RaiseEvent CutCompleteEvent()
    End Sub

    Public Sub MaterialNested(ByVal matCode As String) Implements IWCFACADManagedAssmCallbacks.MaterialNested
        RaiseEvent MaterialNestedEvent(matCode)
    End Sub

    Public Sub MaterialSequenced(ByVal matcode As String) Implements IWCFACADManagedAssmCallbacks.MaterialSequenced
        RaiseEvent MaterialSequencedEvent(matcode)
    End Sub

    Public Sub ACADProcessingComplete() Implements IWCFACADManagedAssmCallbacks.ACADProcessingComplete
        RaiseEvent AcadProcessingCompleteEvent()
    End Sub

    ''' <summary>
    ''' Passes the name and value pair from the host unchanged to PostWordEvent.
    ''' </summary>
    Public Sub PostWord(ByVal var As String, value As String) Implements IWCFACADManagedAssmCallbacks.PostWord
        RaiseEvent PostWordEvent(var, value)
    End Sub

    Public Sub SetSinglePartPrefix(ByVal prefix As String) Implements IWCFACADManagedAssmCallbacks.SetSinglePartPrefix
        RaiseEvent SetSinglePartPrefixEvent(prefix)
    End Sub
    Public Sub SetSinglePartSuffix(ByVal suffix As String) Implements IWCFACADManagedAssmCallbacks.SetSinglePartSuffix
        RaiseEvent SetSinglePartSuffixEvent(suffix)
    End Sub
    ''' <summary>
    ''' This method and RaiseSetWinstoreCCActive are not part of the callback interface; their
    ''' events fire only when application code calls them directly.
    ''' </summary>
    Public Sub RaiseSetWinstoreActive(ByVal active As Boolean)
        RaiseEvent SetWinstoreActive(active)
    End Sub
    Public Sub RaiseSetWinstoreCCActive(ByVal active As Boolean)
        RaiseEvent SetWinstoreCCActive(active)
    End Sub

    ''' <summary>
    ''' The Winstore callbacks from here to the end pass each flag or location string from the host
    ''' through to its matching event without checking or changing it.
    ''' </summary>
    Public Sub SetWinstoreJobSubFolderRequired(ByVal subFolderRequired As Boolean) Implements IWCFACADManagedAssmCallbacks.SetWinstoreJobSubFolderRequired
        RaiseEvent SetWinstoreJobSubFolderRequiredEvent(subFolderRequired)
    End Sub

    Public Sub SetWinstoreCIXLocation(ByVal winstoreCIXLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreCIXLocation
        RaiseEvent SetWinstoreCIXLocationEvent(winstoreCIXLoc)
    End Sub

    Public Sub SetWinstoreMaterialXMLLocation(ByVal winstoreCIXLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreMaterialXMLLocation
        RaiseEvent SetWinstoreMaterialXMLLocationEvent(winstoreCIXLoc)
    End Sub

    Public Sub SetWinstoreLabelXMLLocation(ByVal winstoreCIXLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreLabelXMLLocation
        RaiseEvent SetWinstoreLabelXMLLocationEvent(winstoreCIXLoc)
    End Sub

    Public Sub SetWinstoreImagesLocation(ByVal winstoreCIXLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreImagesLocation
        RaiseEvent SetWinstoreImagesLocationEvent(winstoreCIXLoc)
    End Sub
    Public Sub SetWinstoreMNOXMLLocation(ByVal winstoreCIXLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreMNOXMLLocation
        RaiseEvent SetWinstoreMNOXMLLocationEvent(winstoreCIXLoc)
    End Sub

    ''' <summary>
    ''' The DAT and BAT location callbacks raise SetWinstoreDatLocationEvent and
    ''' SetWinstoreBatLocationEvent respectively, each with the host's string unchanged.
    ''' </summary>
    Public Sub SetWinstoreDATLocation(ByVal winstoreXMLLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreDATLocation
        RaiseEvent SetWinstoreDatLocationEvent(winstoreXMLLoc)
    End Sub
    Public Sub SetWinstoreBATLocation(ByVal winstoreXMLLoc As String) Implements IWCFACADManagedAssmCallbacks.SetWinstoreBATLocation
        RaiseEvent SetWinstoreBatLocationEvent(winstoreXMLLoc)
    End Sub

End Class
