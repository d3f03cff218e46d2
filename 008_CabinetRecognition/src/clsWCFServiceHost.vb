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
''' <summary>
''' AutoCAD calls Initialize when this assembly loads and Terminate when the application shuts down.
''' </summary>
Public Class clsWCFServiceHost
    Implements IExtensionApplication


    Private WithEvents tmRestartHostTimer As System.Windows.Forms.Timer
    Private WithEvents tmStartHostTimer As System.Windows.Forms.Timer

    Public NphostName As NpHost
    Public Sub Initialize() Implements IExtensionApplication.Initialize

    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
        Try
        Catch ex As Exception
        End Try
    End Sub


    Public Sub TerminateACAD()

        ' Kill(True) ends this process and all its child processes.
        Process.GetCurrentProcess().Kill() ' .NET Framework has no Kill(entireProcessTree)


        AutoCADController.TerminateEvent.Set()


    End Sub
    ''' <summary>
    ''' Running this command shows whether the assembly is loaded; an unregistered name would be
    ''' rejected.
    ''' </summary>
    <Autodesk.AutoCAD.Runtime.CommandMethod("VerifyLoadSCIMWCF")>
    Public Sub VerifyLoadSCIMWCF()

    End Sub

End Class
