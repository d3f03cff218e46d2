Imports drareDex
Imports drareDex.ServiceDataContracts
Imports Xunit

''' <summary>
''' Each host and client pair of the library, as the programs start them: the host opens, the
''' client connects, an operation answers from its input and a callback reaches the client.
''' </summary>
Public Class ChannelTests

    ''' <summary>
    ''' Starts the client's connection in the background and polls until both ends report Connected,
    ''' using Wait.Until's default timeout. Every test that calls an operation goes through this
    ''' first, because calls made before the connection is up either fail or force a reconnect, as
    ''' the AutoCIMServer tests show.
    ''' </summary>
    Private Shared Sub Connect(ByVal host As BravinorWCFHost, ByVal client As BravinorWCFClient)
        client.StartTransmittingAsync()
        Assert.True(Wait.Until(Function() client.Connected AndAlso host.Connected), "client did not connect")
    End Sub

    <Fact>
    Public Sub SolidCIM_PreloadHost_TakesStartAndClientGetsCompletion()
        ' As 001's PRELOADSCIM: New SolidCIMHost(address), StartWCFTransmitter.
        Dim host As New SolidCIMHost("net.pipe://localhost/SolidCIM/T1")
        ' The host must be listening before the client is created and started, or Connect has
        ' nothing to reach; every test uses its own pipe address so tests cannot answer each
        ' other.
        host.StartWCFTransmitter()
        Dim started As String = Nothing
        ' Subscribed before the client exists, so the StartSCIM call below is captured.
        AddHandler host.StartSCIMCommand, Sub(p) started = p
        Dim client As New SolidCIMClient("net.pipe://localhost/SolidCIM/T1")
        Try
            Connect(host, client)
            ' StartSCIM returns the host's answer directly, and the next assertion reads started
            ' without waiting, so the host's handler has run by the time the call returns.
            Assert.True(client.StartSCIM("C:\Jobs\K1.dwg"))
            Assert.Equal("C:\Jobs\K1.dwg", started)
            Dim finished As Boolean = False
            ' Subscribed only after connecting, but before SCIMComplete, which is the only thing
            ' that raises it.
            AddHandler client.SCIMFinshed, Sub() finished = True
            host.SCIMComplete()
            ' The completion callback arrives on another thread, so the flag is polled for up to
            ' 5000 ms rather than read at once.
            Assert.True(Wait.Until(Function() finished, 5000))
        Finally
            ' The client is stopped before the host so the host does not drop a channel that is
            ' still in use; the same order closes every test.
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub ACAD_VariableReachesHostAndMessageReachesClient()
        Dim host As New ACADHost("net.pipe://localhost/ACAD/T2")
        host.StartWCFTransmitter()
        Dim setVar As String = Nothing
        ' Name and value are joined into one string, so a single wait checks both, e.g. "FILEDIA"
        ' and "0" give "FILEDIA=0".
        AddHandler host.SetVariableEvent, Sub(v, value) setVar = v & "=" & value
        Dim client As New ACADClient("net.pipe://localhost/ACAD/T2")
        Dim received As String = Nothing
        AddHandler client.ReceivedMessageEvent, Sub(m) received = m
        Try
            Connect(host, client)
            client.SetVariable("FILEDIA", "0")
            ' SetVariable does not wait for the host's handler, so the value is polled.
            Assert.True(Wait.Until(Function() setVar = "FILEDIA=0", 5000))
            host.SendMessage("drawing opened")
            Assert.True(Wait.Until(Function() received = "drawing opened", 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub ACAD_GetVariable_ClientGetsTheHandlersValue()
        Dim host As New ACADHost("net.pipe://localhost/ACAD/T18")
        host.StartWCFTransmitter()
        ' The host answers through the ByRef value; the handler returns "0" for FILEDIA and an
        ' empty string for any other name, and the client receives it as GetVariable's return
        ' value.
        AddHandler host.GetVariableEvent, Sub(v As String, ByRef value As String) value = If(v = "FILEDIA", "0", "")
        Dim client As New ACADClient("net.pipe://localhost/ACAD/T18")
        Try
            Connect(host, client)
            Assert.Equal("0", client.GetVariable("FILEDIA"))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIM_ConfigurationReachesHostAndStatusReachesClient()
        Dim host As New AutoCIMHost("net.pipe://localhost/AutoCIM/T3")
        host.StartWCFTransmitter()
        Dim folder As String = Nothing
        ' The configuration string reaches the host handler unchanged, backslashes included.
        AddHandler host.SetConfiguration_Forwarder, Sub(f) folder = f
        Dim client As New AutoCIMClient("net.pipe://localhost/AutoCIM/T3")
        Dim status As String = Nothing
        AddHandler client.AutoCIMStatus_Forwarder, Sub(st) status = st
        Try
            Connect(host, client)
            client.SetConfiguration("C:\Queue\J7")
            Assert.True(Wait.Until(Function() folder = "C:\Queue\J7", 5000))
            host.AutoCIMStatus("Running J7")
            Assert.True(Wait.Until(Function() status = "Running J7", 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIM_HostAsksClientAndGetsItsAnswers()
        ' Request-reply callbacks: the client's reply must reach the waiting host call, not the host's
        ' dispatcher (WCFTransport's CallbackReplyBindingElement).
        Dim host As New AutoCIMHost("net.pipe://localhost/AutoCIM/T12")
        host.StartWCFTransmitter()
        Dim client As New AutoCIMClient("net.pipe://localhost/AutoCIM/T12")
        ' The client answers the host's request through the ByRef guid, e.g. a DatabaseName of
        ' "Plant3" gives "GUID-Plant3", which becomes the host call's return value.
        AddHandler client.AddConfigToDatabase_Forwarder, Sub(cfg As DC_Configuration, ByRef guid As String) guid = "GUID-" & cfg.DatabaseName
        Try
            Connect(host, client)
            ' Run on a pool thread with a 5000 ms limit so a reply that never arrives fails the
            ' test instead of hanging it; only the return is checked, not IsMaster's result.
            Assert.True(Task.Run(Sub() host.IsMaster()).Wait(5000), "IsMaster did not return")
            Dim added = Task.Run(Function() host.AddConfigToDatabase(New DC_Configuration With {.DatabaseName = "Plant3"}))
            Assert.True(added.Wait(5000), "AddConfigToDatabase did not return")
            Assert.Equal("GUID-Plant3", added.Result)
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIM_HostMovesJobsBetweenQueuesAndReturns()
        ' One-way callbacks named as request-reply operations of the service contract.
        Dim host As New AutoCIMHost("net.pipe://localhost/AutoCIM/T14")
        host.StartWCFTransmitter()
        Dim client As New AutoCIMClient("net.pipe://localhost/AutoCIM/T14")
        Dim toPriority As String = Nothing, toStandard As String = Nothing
        AddHandler client.MoveToPriorityQueue_Forwarder, Sub(g) toPriority = g
        AddHandler client.MoveToStandardQueue_Forwarder, Sub(g) toStandard = g
        Try
            Connect(host, client)
            ' Each host call must come back within 3000 ms even though the contract names these
            ' operations as request-reply.
            Assert.True(Task.Run(Sub() host.MoveJobToPriorityQueue("g-1")).Wait(3000), "MoveJobToPriorityQueue did not return")
            Assert.True(Task.Run(Sub() host.MoveJobToStandardQueue("g-3")).Wait(3000), "MoveJobToStandardQueue did not return")
            ' The callbacks themselves land asynchronously, so both queue moves are polled
            ' together after the host calls have returned.
            Assert.True(Wait.Until(Function() toPriority = "g-1" AndAlso toStandard = "g-3", 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIMServer_CallBeforeConnecting_ClientReconnects()
        ' As a caller: events subscribed and a call made before the client is connected. The call
        ' closes the channel and the client's Closed handler rebuilds it (automatic restart). The
        ' pause lets the pool thread build the first proxy (see README, 002).
        Dim host As New AutoCIMServiceHost(ConcurrencyModeEnum.Concurrency_Mode_Default, "net.pipe://localhost/AutoCIM/T13")
        host.StartWCFTransmitter()
        AddHandler host.AddConfigToDatabase_Forwarder, Sub(cfg As DC_Configuration, ByRef guid As String) guid = "GUID-" & cfg.DatabaseName
        Dim client As New AutoCIMServiceClient("net.pipe://localhost/AutoCIM/T13")
        Dim inactive As Integer = 0
        ' Counts every time the client reports its connection as inactive.
        AddHandler client.ConnectionInactive, Sub() inactive += 1
        Try
            client.StartTransmittingAsync()
            ' The pause lets the pool thread build the first proxy before the call below is made.
            Threading.Thread.Sleep(500)
            ' A call made before the connection is up; it is expected to close the channel and
            ' start the client's automatic rebuild.
            client.AutoCIMStatus("starting")
            ' Checked right after the call, without waiting, so ConnectionInactive is raised
            ' during the call itself.
            Assert.True(inactive > 0)
            Assert.True(Wait.Until(Function() client.Connected AndAlso host.Connected), "client did not connect")
            ' Once reconnected, the request-reply call returns the host handler's answer, e.g.
            ' "Plant4" gives "GUID-Plant4".
            Assert.Equal("GUID-Plant4", client.AddConfigToDatabase(New DC_Configuration With {.DatabaseName = "Plant4"}))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIMServer_ClientGetsGuidComputedByHostAndNoJobsNotice()
        Dim host As New AutoCIMServiceHost(ConcurrencyModeEnum.Concurrency_Mode_Default, "net.pipe://localhost/AutoCIM/T4")
        host.StartWCFTransmitter()
        AddHandler host.AddConfigToDatabase_Forwarder, Sub(cfg As DC_Configuration, ByRef guid As String) guid = "GUID-" & cfg.DatabaseName
        Dim client As New AutoCIMServiceClient("net.pipe://localhost/AutoCIM/T4")
        Dim noJobs As Boolean = False
        AddHandler client.NoAvailableJobs_Forwarder, Sub() noJobs = True
        Try
            Connect(host, client)
            ' On this host and client pair AddConfigToDatabase answers from the host's handler and
            ' returns synchronously.
            Assert.Equal("GUID-Plant2", client.AddConfigToDatabase(New DC_Configuration With {.DatabaseName = "Plant2"}))
            ' NoAvailableJobs is a callback with no arguments, so the client's handler only sets a
            ' flag, which is then polled.
            host.NoAvailableJobs()
            Assert.True(Wait.Until(Function() noJobs, 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub Automation_RunJobBuildsJobListsAndFinishReachesClient()
        Dim host As New AutomationHost("net.pipe://localhost/Automation/T5")
        host.StartWCFTransmitter()
        Dim templates As List(Of String) = Nothing, csv As List(Of String) = Nothing
        ' Of the six handler arguments, only the CSV file list and the job template list are kept.
        AddHandler host.RunAutomationJob_Forwarder, Sub(c, imp, job, del, nc, db)
                                                         csv = c
                                                         templates = job
                                                     End Sub
        Dim client As New AutomationClient("net.pipe://localhost/Automation/T5")
        Dim finishNotes As String = Nothing
        AddHandler client.AutomationJobFinish_Forwarder, Sub(pass, notes, infra) finishNotes = notes
        Try
            Connect(host, client)
            Dim files As New Collection From {"a.csv", "b.csv"}
            Dim machines As New DC_MachineLists
            machines.MachineList.Add(New DC_Machine With {.JobTemplate = "T-Router"})
            machines.MachineList.Add(New DC_Machine With {.JobTemplate = "T-Saw"})
            client.RunAutomationJob(files, New DC_Configuration With {.DatabaseName = "Shop"}, machines)
            ' The handler sets csv before templates, so once templates is set, csv already holds
            ' its value.
            Assert.True(Wait.Until(Function() templates IsNot Nothing, 5000))
            ' The Collection's file names arrive as a list in the same order.
            Assert.Equal({"a.csv", "b.csv"}, csv)
            ' One job template per machine, in the order of MachineList.
            Assert.Equal({"T-Router", "T-Saw"}, templates)
            ' Arguments are pass, notes and the third flag; only the notes, the second argument,
            ' are captured on the client.
            host.AutomationJobFinish(False, "sheet missing", False)
            Assert.True(Wait.Until(Function() finishNotes = "sheet missing", 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub TNP_LoadJobReachesHostAndMessageReachesClient()
        Dim host As New TNPHost("net.pipe://localhost/TNP/T6")
        host.StartWCFTransmitter()
        Dim loaded As String = Nothing
        AddHandler host.LoadJobEvent, Sub(j) loaded = j
        Dim client As New TNPClient("net.pipe://localhost/TNP/T6")
        Dim received As String = Nothing
        AddHandler client.ReceivedMessageEvent, Sub(m) received = m
        Try
            Connect(host, client)
            ' LoadJob does not wait for the host's handler, so the job name is polled.
            client.LoadJob("K1.tnp")
            Assert.True(Wait.Until(Function() loaded = "K1.tnp", 5000))
            host.SendMessage("nest 3 shown")
            Assert.True(Wait.Until(Function() received = "nest 3 shown", 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub TNP_HostStopsAfterItsClientClosed()
        ' The client closed its channel (its program ended) while the host still counts it as connected.
        Dim host As New TNPHost("net.pipe://localhost/TNP/T15")
        host.StartWCFTransmitter()
        Dim client As New TNPClient("net.pipe://localhost/TNP/T15")
        Connect(host, client)
        ' The client disposes its channel first and then stops, so the host still counts a client
        ' that is already gone.
        client.DisposeWCF(True)
        client.StopTransmittingAsync(True)
        ' Gives the closed channel time to settle before the host is stopped.
        Threading.Thread.Sleep(500)
        ' Stopping must succeed even though the client it counts as connected has gone.
        Assert.True(host.StopWCFTransmitter())
    End Sub

    <Fact>
    Public Sub CimWinServH_ProductStatisticsOfTheAskedProduct()
        Dim ownProcessName As String = Process.GetCurrentProcess().ProcessName
        ' The monitor maps the AutoCIM product to this test's own process name, so the statistics
        ' for AutoCIM find the running test process.
        Dim monitor As New BraviNorMonitor.BraviNorMonitor(New Dictionary(Of String, String) From {{"AutoCIM", ownProcessName}})
        Dim host As New CimWinServHHost(monitor, "net.pipe://localhost/CimWinServH/T7")
        host.StartWCFTransmitter()
        Dim client As New CimWinServHClient("net.pipe://localhost/CimWinServH/T7")
        Try
            Connect(host, client)
            Dim stats = client.GetProductStatistics(BraviNorProductEnum.AutoCIM)
            ' processID is a string, so it is compared with the process Id converted to text.
            Assert.Contains(stats, Function(s) s.productName = "AutoCIM" AndAlso s.processID = CStr(Process.GetCurrentProcess().Id))
            ' CutSIM has no entry in the monitor's map, so it gets no statistics.
            Assert.Empty(client.GetProductStatistics(BraviNorProductEnum.CutSIM))
            ' Exactly one physical drive is reported under the name "/".
            Dim root = Assert.Single(client.GetPhysicalDriveStatistics(), Function(d) d.name = "/")
            ' That drive must have a single partition whose first logical drive reports a total
            ' space above zero.
            Assert.True(Assert.Single(root.Partitions).LogicalDrives(0).TotalSpace > 0)
            ' Date.MinValue is what the value compares against, so any heartbeat sent puts it
            ' above it.
            Assert.True(client.LastHeartBeatSent > Date.MinValue)
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub CimWinServL_HostStartsItselfAndClientConnects()
        ' StartWCFTransmitter is never called; creating the host is enough for the client to
        ' connect.
        Dim host As New CimWinServLHost("net.pipe://localhost/CimWinServL/T8")
        Dim client As New CimWinServLClient("net.pipe://localhost/CimWinServL/T8")
        Try
            Connect(host, client)
            ' Host and client run in the same process, so the host's ID is this process's Id.
            Assert.True(Wait.Until(Function() client.HostID = Process.GetCurrentProcess().Id, 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub CloudNest_ClientConnectsAndHostCountsNestedJobList()
        ' Both ends and the extra channel below share one address constant.
        Const address As String = "net.pipe://localhost/CloudNest/T9"
        Dim host As New CloudNestHost(address)
        Dim client As New CloudNestClient(address)
        Dim active As Boolean = False
        ' This client raises its connection event through its Callbacks object rather than on
        ' itself.
        AddHandler client.Callbacks.ConnectionActive, Sub() active = True
        Try
            Connect(host, client)
            Assert.True(Wait.Until(Function() active, 5000))
            Assert.True(Wait.Until(Function() client.HostID = Process.GetCurrentProcess().Id, 5000))
            ' CloudNestClient offers no operations of its own; the nest side calls the contract.
            Dim factory As New System.ServiceModel.DuplexChannelFactory(Of IWCFCloudNest)(New CloudNestCommandsCallbacks, New NetNamedPipeBinding(), New System.ServiceModel.EndpointAddress(WCFTransport.ChannelAddress(address)))
            Dim nest As IWCFCloudNest = factory.CreateChannel()
            ' The host answers from the list it receives: two JobFileData entries give dd = 2.
            Dim r As ReturnValue = nest.SendNestedJobList("J-1", New List(Of JobFileData) From {New JobFileData, New JobFileData}, True, "S1")
            Assert.True(r.ReturnStatus)
            Assert.Equal(2, r.dd)
            Assert.True(nest.NotifyOfVecFileCreation("J-1.vec", "N1"))
            ' Abort drops the extra channel at once, without a closing handshake with the host.
            factory.Abort()
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub Host_StartOnAnAddressInUse_ReportsTheFailure()
        Dim first As New ACADHost("net.pipe://localhost/ACAD/T15")
        first.StartWCFTransmitter()
        Dim second As New ACADHost("net.pipe://localhost/ACAD/T15")
        Try
            ' A second host on an address already in use reports failure through BoolValue instead
            ' of throwing.
            Assert.False(second.StartWCFTransmitter().BoolValue)
            ' After the failed start the second host must not count itself as transmitting.
            Assert.False(second.Transmitting)
        Finally
            ' Only the first host is stopped; the second never started.
            first.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub Automation_MoreFilesThanMachines_ClientGetsAFailedFinish()
        Dim host As New AutomationHost("net.pipe://localhost/Automation/T16")
        host.StartWCFTransmitter()
        Dim client As New AutomationClient("net.pipe://localhost/Automation/T16")
        ' Nullable so that "no finish yet" can be told apart from a finish that reports False.
        Dim passed As Boolean? = Nothing
        AddHandler client.AutomationJobFinish_Forwarder, Sub(pass, notes, infra) passed = pass
        Try
            Connect(host, client)
            Dim machines As New DC_MachineLists
            machines.MachineList.Add(New DC_Machine With {.JobTemplate = "T-Router"})
            ' Two files but only one machine; the host must reject this with a failed finish.
            client.RunAutomationJob(New Collection From {"a.csv", "b.csv"}, New DC_Configuration With {.DatabaseName = "Shop"}, machines)
            Assert.True(Wait.Until(Function() passed.HasValue, 5000))
            Assert.False(passed.Value)
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

    <Fact>
    Public Sub AutoCIMServer_JobFinishWhileNotConnected_Throws()
        ' The pause lets the pool thread build the first proxy (see README, 002).
        Dim host As New AutoCIMServiceHost(ConcurrencyModeEnum.Concurrency_Mode_Default, "net.pipe://localhost/AutoCIM/T17")
        host.StartWCFTransmitter()
        Dim client As New AutoCIMServiceClient("net.pipe://localhost/AutoCIM/T17")
        Try
            client.StartTransmittingAsync()
            Threading.Thread.Sleep(500)
            ' Unlike AutoCIMStatus in the earlier test, JobFinish made before the connection is up
            ' throws CommunicationException to the caller.
            Assert.Throws(Of System.ServiceModel.CommunicationException)(Sub() client.JobFinish(True, "J-1", "", "Q-1", False))
            ' The client still connects after the failed call.
            Assert.True(Wait.Until(Function() client.Connected AndAlso host.Connected), "client did not connect")
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

End Class
