Imports System.IO
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32
Imports scWCFCommonIntf

''' <summary>
''' The AutoCAD stand-in host (acad.exe) started with the plug-in as README's start command does,
''' after a client wrote the pipe channel of the run into the flag file (as 003/004's
''' CreateWCFStartUpFlag does). The settings point the pipe at this machine: the gateway is the temp
''' folder (a pipe name on Mono must be a file name or an absolute path), the flag file lies in it,
''' and the command-center flag is set so PRELOADSCIM hosts SolidCIM. All three are put back after.
''' </summary>
Friend Class AcadProcess
    Implements IDisposable

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"
    Private Shared ReadOnly Names As String() = {"SCIMNamedPipeGateWay", "WCFFlagFileName", "scim_CommandCenterMonitoringActive"}
    Private ReadOnly _kept As New Dictionary(Of String, Object)
    Private ReadOnly _proc As Process
    Private ReadOnly _output As New StringBuilder

    Public ReadOnly Settings As clsCommonSettings

    Public Sub New(ParamArray startInput As String())
        For Each n In Names
            _kept(n) = Registry.GetValue(SCIM_KEY, n, Nothing)
        Next
        Dim folder = Path.Combine(Path.GetTempPath(), "AcadServers.Tests")
        Directory.CreateDirectory(folder)
        Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", folder)
        Registry.SetValue(SCIM_KEY, "WCFFlagFileName", Path.Combine(folder, "StartWCFServer.txt"))
        Registry.SetValue(SCIM_KEY, "scim_CommandCenterMonitoringActive", "1")
        ' Mono writes registry changes to disk a few seconds later; the host reads them at once
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            k.Flush()
        End Using
        Settings = New clsCommonSettings
        Settings.SCIMTempPipeChannel = Guid.NewGuid().ToString()
        File.WriteAllText(Settings.WCFFlagFileName, Settings.SCIMTempPipeChannel)

        Dim dir = Path.GetDirectoryName(GetType(AcadProcess).Assembly.Location)
        Dim onMono = Type.GetType("Mono.Runtime") IsNot Nothing
        Dim args = """" & Path.Combine(dir, "CabinetRecognition.dll") & """"
        Dim psi As New ProcessStartInfo(If(onMono, "mono", Path.Combine(dir, "acad.exe")), If(onMono, """" & Path.Combine(dir, "acad.exe") & """ ", "") & args) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = dir}
        _proc = Process.Start(psi)
        AddHandler _proc.OutputDataReceived, Sub(s, e)
                                                 SyncLock _output
                                                     _output.AppendLine(e.Data)
                                                 End SyncLock
                                             End Sub
        _proc.BeginOutputReadLine()
        For Each l In startInput
            _proc.StandardInput.WriteLine(l)
        Next
        _proc.StandardInput.Flush()
    End Sub

    Public ReadOnly Property Output As String
        Get
            SyncLock _output
                Return _output.ToString()
            End SyncLock
        End Get
    End Property

    Public Function Exited(timeoutMs As Integer) As Boolean
        Return _proc.WaitForExit(timeoutMs)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not _proc.HasExited Then
                _proc.StandardInput.WriteLine("QUIT")
                _proc.StandardInput.Flush()
                If Not _proc.WaitForExit(10000) Then _proc.Kill()
            End If
        Catch
        End Try
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            For Each n In Names
                If _kept(n) IsNot Nothing Then k.SetValue(n, _kept(n)) Else k.DeleteValue(n, False)
            Next
            k.Flush()
        End Using
    End Sub

End Class

''' <summary>Polls a condition the servers fulfil on their own threads.</summary>
Friend Module Wait
    Friend Function Until(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 15000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < timeoutMs
            Try
                If condition() Then Return True
            Catch
            End Try
            Thread.Sleep(100)
        End While
        Try
            Return condition()
        Catch
            Return False
        End Try
    End Function
End Module
