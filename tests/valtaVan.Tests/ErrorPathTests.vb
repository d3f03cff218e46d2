Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports valtaVan
Imports Xunit

''' <summary>
''' The error paths the settings classes check: a failure is turned into a safe result (and, where
''' the code reports it, into a report of the global error handler) instead of an exception.
''' </summary>
Public Class ErrorPathTests

    <Fact>
    Public Sub CloudNestCheck_ServiceUnreachable_ReturnsTheRestrictiveResult()
        ' A port on this machine that nobody listens on: the SOAP call fails at once.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim nPort As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim web As New TorraRex.clsNewData()
        web.Url = "http://127.0.0.1:" & nPort & "/devtrackws/clsNewdata.asmx"

        Dim r = New AlternativeNestEngineSettings().CheckIfCloudNestAuthorized(web, "SERIAL", "LOCK")

        Assert.False(r.LockIsAuthorized)
        Assert.False(r.ServiceIsActive)
        Assert.False(r.ServiceIsEnabled)
        Assert.True(r.ServiceIsOutOfNests)
        Assert.True(r.ServiceIsPastAuthDate)
        Assert.Equal(#1/1/1970#, r.ServiceExpireDate)
        Assert.Equal(0, r.ServiceNestsAllowed)
    End Sub

    <Fact>
    Public Sub ArchiveDate_UnreadableStoredValue_FallsBackToYesterdayAndIsRewritten()
        Const KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM"
        Using v As New RegistryValue(KEY, "AutoArchiveLastDate")
            Microsoft.Win32.Registry.SetValue(KEY, "AutoArchiveLastDate", "not a date")
            Assert.Equal(Now.Date.AddDays(-1), New DatabaseSettings().AutoArchiveLastDate)
            Assert.Equal(Now.Date.ToShortDateString, CStr(RegistryValue.Read(KEY, "AutoArchiveLastDate")))
        End Using
    End Sub

    <Fact>
    Public Sub FailingHelper_IsReportedToTheGlobalHandler_AndReturnsNothing()
        Dim log As New StringWriter()
        Dim listener As New TextWriterTraceListener(log)
        Trace.Listeners.Add(listener)
        Try
            Assert.Null(New clsSettings().GetPaddedDim(Nothing))
            listener.Flush()
            Assert.Contains("valtaVan.clsSettings.GetPaddedDim", log.ToString())
            Assert.Contains("NullReferenceException", log.ToString())
        Finally
            Trace.Listeners.Remove(listener)
        End Try
    End Sub

End Class
