Imports System.IO
Imports drareDex
Imports ServiceWire.NamedPipes
Imports scWCFCommonIntf
Imports Xunit

''' <summary>
''' The plug-in loaded in the AutoCAD stand-in host: clsWCFServiceHost opens the remote-control
''' server the add-ins reach with a ServiceWire NpClient on clsCommonSettings.SCIMPipeURL, and
''' PRELOADSCIM hosts SolidCIM for 002's SolidCIMClient.
''' </summary>
Public Class ServerTests

    ''' <summary>As 003/004's ConnectToWCFTransmitter: a new client each try until AttemptContact answers.</summary>
    Private Shared Function Connect(acad As AcadProcess) As NpClient(Of interSCIM__AutoCad_WCF_API)
        ' Declared outside the lambda so that the client from the try that answered is the one
        ' returned.
        Dim client As NpClient(Of interSCIM__AutoCad_WCF_API) = Nothing
        ' Wait.Until swallows exceptions, so a try made before the host's pipe is open counts as a
        ' miss and is retried every 100 ms for up to 30 s; on failure the host's output goes into
        ' the message.
        Assert.True(Wait.Until(Function()
                                   client = New NpClient(Of interSCIM__AutoCad_WCF_API)(New NpEndPoint(acad.Settings.SCIMPipeURL, 1000))
                                   Return client.Proxy.AttemptContact()
                               End Function, 30000), "no contact: " & acad.Output)
        Return client
    End Function

    Private Shared Function ConnectSolidCIM(acad As AcadProcess) As SolidCIMClient
        Dim scim As New SolidCIMClient()
        ' The SolidCIM client reaches the host on its own; this only polls Connected, within
        ' Wait.Until's default 15 s.
        Assert.True(Wait.Until(Function() scim.Connected), "SolidCIM did not connect: " & acad.Output)
        Return scim
    End Function

    <Fact>
    Public Sub SetVariable_ThenGetVariable_GivesTheValueBack()
        ' Resources of one Using are disposed in reverse order, so the pipe client is closed
        ' before AcadProcess sends QUIT and restores the registry.
        Using acad As New AcadProcess(), client = Connect(acad)
            client.Proxy.SetVariable("ISOLINES", "12")
            Assert.Equal("12", client.Proxy.GetVariable("ISOLINES"))
        End Using
    End Sub

    <Fact>
    Public Sub ActiveDocSendCommand_RunsThePluginCommand()
        Using acad As New AcadProcess(), client = Connect(acad)
            ' The command is sent through the remote-control server rather than typed on the
            ' host's input, and it brings up SolidCIM, which the next line waits for.
            client.Proxy.ActiveDocSendCommand("PRELOADSCIM ")
            Dim scim = ConnectSolidCIM(acad)
            ' Transmitting is stopped before the channel is disposed, the order every test here
            ' keeps.
            scim.StopTransmittingAsync(True)
            ' closed too: the host's HostInitiatedShutdown rebuilds a stopped client's channel, and it would
            ' take the SolidCIM callbacks of the next test's host (same address)
            scim.DisposeWCF(True)
        End Using
    End Sub

    <Fact>
    Public Sub SolidCIM_SendCommandRunsTheCommand_ShutdownReachesTheClientOnQuit()
        ' PRELOADSCIM goes in as start input, so SolidCIM is hosted without a remote command.
        Using acad As New AcadProcess("PRELOADSCIM")
            Dim client = Connect(acad)
            Dim scim = ConnectSolidCIM(acad)
            Dim shutDown As Boolean = False
            ' The flag is set from the client's event and read by the polling below.
            AddHandler scim.HostCommunicationTimeoutEvent, Sub() shutDown = True
            Assert.True(scim.SendCommand("SETVAR ISOLINES 7 "))
            ' SendCommand only hands the command over; the variable changes later on the host, so
            ' it is polled for up to 10 s.
            Assert.True(Wait.Until(Function() client.Proxy.GetVariable("ISOLINES") = "7", 10000), acad.Output)
            ' The remote-control pipe is closed here, while the host is still running, before QUIT
            ' is sent.
            client.Dispose()
            Assert.True(scim.SendCommand("QUIT "))
            Assert.True(Wait.Until(Function() shutDown, 10000), "no HostInitiatedShutdown: " & acad.Output)
            ' The host has quit before Dispose runs, so Dispose sends no QUIT and only restores
            ' the registry.
            Assert.True(acad.Exited(10000))
            scim.StopTransmittingAsync(True)
            scim.DisposeWCF(True)
        End Using
    End Sub

    <Fact>
    Public Sub SolidCIM_StartSCIM_SavesTheDrawingUnderTheGivenNameAndRunsScim()
        ' A fresh name in the folder AcadProcess creates, so runs never find each other's drawing;
        ' it is deleted only after the Using, once the host has quit.
        Dim saved = Path.Combine(Path.GetTempPath(), "AcadServers.Tests", "job-" & Guid.NewGuid().ToString("N") & ".dwg")
        ' BOX gives the drawing a solid before SolidCIM is loaded.
        Using acad As New AcadProcess("BOX 0,0,0 24,30,0.75", "PRELOADSCIM")
            Dim scim = ConnectSolidCIM(acad)
            Assert.True(scim.StartSCIM(saved))
            ' The host echoes each command as "Command: name", so this shows scim ran after the
            ' save.
            Assert.True(Wait.Until(Function() acad.Output.Contains("Command: scim"), 20000), acad.Output)
            Assert.True(File.Exists(saved), acad.Output)
            ' Had the save prompt not taken the file name, the host would have read it as a
            ' command and reported it, upper-cased, as unknown.
            Assert.DoesNotContain("Unknown command """ & saved.ToUpperInvariant(), acad.Output)
            scim.StopTransmittingAsync(True)
            scim.DisposeWCF(True)
        End Using
        File.Delete(saved)
    End Sub

    <Fact>
    Public Sub TerminateACAD_EndsTheHost()
        Using acad As New AcadProcess()
            Dim client = Connect(acad)
            ' TerminateACAD ends the host itself; Dispose then finds it exited and only restores
            ' the registry.
            client.Proxy.TerminateACAD()
            Assert.True(acad.Exited(10000), acad.Output)
            ' Closing a client whose pipe peer is gone can throw IOException, which is expected
            ' here.
            Try
                client.Dispose()
            Catch ex As System.IO.IOException
                ' the pipe went with the host
            End Try
        End Using
    End Sub

End Class
