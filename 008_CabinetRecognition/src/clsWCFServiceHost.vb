' AutoCAD extension entry point that, when the assembly loads, opens two hosts for the same
' interSCIM__AutoCad_WCF_API contract: a ServiceWire named-pipe host and a WCF ServiceHost, both
' addressed from WCFSettings.SCIMPipeURL. Terminate closes them when AutoCAD unloads the
' extension. TerminateACAD ends the whole AutoCAD process at once.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.Windows
Imports drareDex
Imports scWCFCommonIntf
Imports ServiceWire
Imports ServiceWire.NamedPipes
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Threading
Public Class clsWCFServiceHost
    Implements IExtensionApplication


    Private WithEvents tmRestartHostTimer As System.Windows.Forms.Timer
    Private WithEvents tmStartHostTimer As System.Windows.Forms.Timer

    Public ServiceWireHost As NpHost
    Public WCFHost As ServiceHost ' the same contract for a WCF ChannelFactory client (006)
    Public Sub Initialize() Implements IExtensionApplication.Initialize
        ' The channel of this run is the one the client wrote into the flag file before starting AutoCAD.
        Dim WCFSettings As New clsCommonSettings
        ' Trim drops a trailing newline from the file; without the file, the channel keeps
        ' whatever clsCommonSettings gives it, and either way it is set before SCIMPipeURL is read
        ' below.
        If IO.File.Exists(WCFSettings.WCFFlagFileName) Then WCFSettings.SCIMTempPipeChannel = IO.File.ReadAllText(WCFSettings.WCFFlagFileName).Trim()
        ServiceWireHost = New NpHost(WCFSettings.SCIMPipeURL)
        ServiceWireHost.AddService(Of interSCIM__AutoCad_WCF_API)(New clsSCIM_WCF_Implementation)
        ServiceWireHost.Open()
        ' Unlike ServiceWire, which is handed one instance above, WCF receives only the type and
        ' creates its own instances.
        WCFHost = New ServiceHost(GetType(clsSCIM_WCF_Implementation))
        WCFHost.Description.Behaviors.Find(Of ServiceBehaviorAttribute)().UseSynchronizationContext = False ' on WCF's threads, as ServiceWire's calls
        WCFHost.AddServiceEndpoint(GetType(interSCIM__AutoCad_WCF_API), New drareDex.NetNamedPipeBinding(), WCFTransport.ChannelAddress(WCFSettings.SCIMPipeURL))
        WCFHost.Open()
    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
        Try
            ' Both closes share one Try, so if the ServiceWire close throws, the WCF host is not
            ' closed.
            ServiceWireHost.Close()
            WCFHost.Close()
        Catch ex As Exception
        End Try
    End Sub


    Public Sub TerminateACAD()

        Process.GetCurrentProcess().Kill() ' .NET Framework has no Kill(entireProcessTree)


        AutoCADController.TerminateEvent.Set()


    End Sub
    <Autodesk.AutoCAD.Runtime.CommandMethod("VerifyLoadSCIMWCF")>
    Public Sub VerifyLoadSCIMWCF()

    End Sub

End Class
