' Holds the settings for a WCF named-pipe link. The gateway address and the switch that disables
' WCF live under one HKEY_LOCAL_MACHINE key, while the channel name, the pipe URL and the two
' flag-file paths inside a given work folder stay in memory. The pipe URL is composed once at
' construction from the gateway and the channel, and it is recomposed only when a temporary
' channel is set.
Imports Microsoft.Win32
Public Class WCFSettingsLM
    ''' <summary>
    ''' Registry.GetValue returns the default when the value is absent but Nothing when the key
    ''' itself is absent, and the gateway getter treats Nothing as empty.
    ''' </summary>
    Private _ZALRELIONamedPipeGateWay As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
    Private _ZALRELIONamedPipeChannel As String = "PipeReverse"
    Private _ZALRELIOPipeURL As String = Me.ZALRELIONamedPipeGateWay & "/" & Me.ZALRELIONamedPipeChannel
    Private _ZALRELIOTempPipeChannel As String = ""
    Private _WCFFlagFileName As String = ""
    Private _WCFFlagDiagFileName As String = ""
    Private _NoWCF As Boolean = False
    Public Sub New(ByVal ZALRELIOWorkFolder As String)
        ' The folder is joined with a backslash, so C:\Work yields C:\Work\StartWCFServer.txt, and
        ' a folder that already ends in a backslash gives a doubled one.
        Me._WCFFlagFileName = ZALRELIOWorkFolder & "\StartWCFServer.txt"
        Me._WCFFlagDiagFileName = ZALRELIOWorkFolder & "\1StartWCFServer.txt"
    End Sub
    Public Overloads Property NoWCF As Boolean
        Get
            ' The registry is read on every get, so the cached field is overwritten each time;
            ' only the string 1 means true, and any other or missing value means false.
            If CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")) = "1" Then
                Me._NoWCF = True
            Else
                Me._NoWCF = False
            End If
            Return Me._NoWCF
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Writing under HKEY_LOCAL_MACHINE can throw without sufficient rights, and
                ' nothing is caught here, so a failed write leaves the cached field unchanged.
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "1")
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")
            End If
            Me._NoWCF = value
        End Set
    End Property
    Public Overloads Property WCFFlagFileName As String
        Get
            Return _WCFFlagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagFileName = value
        End Set
    End Property
    Public Overloads Property WCFFlagDiagFileName As String
        Get
            Return _WCFFlagDiagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagDiagFileName = value
        End Set
    End Property
    Public Overloads Property ZALRELIONamedPipeGateWay As String
        Get
            'Necessary for not forgetting to change this registry entry when using this in other programs
            If Me._ZALRELIONamedPipeGateWay = "" Then
                Try
                    ' Access errors are swallowed so that the getter still falls back to the
                    ' default address when the registry cannot be written.
                    Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
                Catch ex As UnauthorizedAccessException
                Catch ex As System.Security.SecurityException
                End Try
                Me._ZALRELIONamedPipeGateWay = "net.pipe://localhost/zalrelio"
            End If
            Return Me._ZALRELIONamedPipeGateWay
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", value)
            Me._ZALRELIONamedPipeGateWay = value
        End Set
    End Property
    Public Overloads Property ZALRELIONamedPipeChannel As String
        Get
            Return Me._ZALRELIONamedPipeChannel
        End Get
        Set(ByVal value As String)
            ' Changing the channel does not rebuild ZALRELIOPipeURL, which keeps the value
            ' composed at construction.
            Me._ZALRELIONamedPipeChannel = value
        End Set
    End Property
    Public Overloads Property ZALRELIOPipeURL As String
        Get
            Return Me._ZALRELIOPipeURL
        End Get
        Set(ByVal value As String)
            Me._ZALRELIOPipeURL = value
        End Set
    End Property
    Public Overloads Property ZALRELIOTempPipeChannel As String
        Get
            Return Me._ZALRELIOTempPipeChannel
        End Get
        Set(ByVal value As String)
            Me._ZALRELIOTempPipeChannel = value
            Me.ZALRELIOPipeURL = value
            Me.ZALRELIOPipeURL = Me.ZALRELIONamedPipeGateWay & "/" & Me.ZALRELIOTempPipeChannel
        End Set
    End Property
End Class
