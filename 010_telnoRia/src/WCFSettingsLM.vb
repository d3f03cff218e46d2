' Holds the settings for reaching a WCF service over a named pipe. These are a gateway address
' kept in HKLM, a channel name kept only in memory, the combined pipe URL, and two flag-file paths
' built from a work folder given to the constructor. NoWCF differs from the rest by reading the
' registry on every get.
Option Compare Text
Imports Microsoft.Win32

Public Class WCFSettingsLM
    ''' <summary>
    ''' Runs after the field initializers, so these paths override the "" defaults. For example,
    ''' "D:\Zalrelio" gives "D:\Zalrelio\1StartWCFServer.txt" for the diagnostic flag.
    ''' </summary>
    Sub New(ByVal ZALRELIOWorkFolder As String)
        ' The folder is joined as given, so one ending in "\" gives a doubled backslash:
        ' "D:\Zalrelio\" yields "D:\Zalrelio\\StartWCFServer.txt".
        _WCFFlagFileName = ZALRELIOWorkFolder & "\StartWCFServer.txt"
        _WCFFlagDiagFileName = ZALRELIOWorkFolder & "\1StartWCFServer.txt"

    End Sub
    ''' <summary>
    ''' A missing key makes GetValue return Nothing, which the gateway getter treats as "" and
    ''' replaces with the default.
    ''' </summary>
    Private _ZALRELIONamedPipeGateWay As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
    Private _ZALRELIONamedPipeChannel As String = "PipeReverse"
    ''' <summary>
    ''' The initializer order matters here: this uses the gateway getter, so the two fields above
    ''' must already be set. The URL is computed only here and in the ZALRELIOTempPipeChannel setter, so
    ''' changing the gateway or channel alone leaves it stale.
    ''' </summary>
    Private _ZALRELIOPipeURL As String = ZALRELIONamedPipeGateWay & "/" & ZALRELIONamedPipeChannel

    Private _ZALRELIOTempPipeChannel As String = ""
    Private _WCFFlagFileName As String = ""
    Private _WCFFlagDiagFileName As String = ""
    Private _NoWCF As Boolean = False
    ''' <summary>
    ''' The getter re-reads the registry on each call and overwrites the field, so it sees outside
    ''' changes. Only the exact "1" reads True; a missing value gives the "0" default, and
    ''' CStr(Nothing) for a missing key gives "".
    ''' </summary>
    Public Property NoWCF As Boolean
        Get
            If CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")) = "1" Then
                _NoWCF = True
            Else
                _NoWCF = False
            End If
            Return _NoWCF
        End Get
        Set(ByVal value As Boolean)
            ' Access errors are not caught here, so a process without write rights to HKLM throws
            ' before _NoWCF changes.
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")
            End If
            _NoWCF = value
        End Set
    End Property
    Public Property WCFFlagFileName As String
        Get
            Return _WCFFlagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagFileName = value
        End Set
    End Property
    Public Property WCFFlagDiagFileName As String
        Get
            Return _WCFFlagDiagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagDiagFileName = value
        End Set
    End Property
    ''' <summary>
    ''' The getter repairs an empty gateway and tries to persist the default. It ignores the two
    ''' access exceptions so a read-only process still gets a usable address, and caches the default
    ''' either way. The setter catches nothing, and setting "" makes the next read restore the
    ''' default.
    ''' </summary>
    Public Property ZALRELIONamedPipeGateWay As String
        Get
            If _ZALRELIONamedPipeGateWay = "" Then
                Try
                    Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
                Catch ex As UnauthorizedAccessException
                Catch ex As System.Security.SecurityException
                End Try
                _ZALRELIONamedPipeGateWay = "net.pipe://localhost/zalrelio"
            End If
            Return _ZALRELIONamedPipeGateWay
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", value)
            _ZALRELIONamedPipeGateWay = value
        End Set
    End Property
    ''' <summary>
    ''' Kept in memory only; never written to the registry.
    ''' </summary>
    Public Property ZALRELIONamedPipeChannel As String
        Get
            Return _ZALRELIONamedPipeChannel
        End Get
        Set(ByVal value As String)
            _ZALRELIONamedPipeChannel = value

        End Set
    End Property
    Public Property ZALRELIOPipeURL As String
        Get
            Return _ZALRELIOPipeURL
        End Get
        Set(ByVal value As String)
            _ZALRELIOPipeURL = value

        End Set
    End Property
    Public Property ZALRELIOTempPipeChannel As String
        Get
            Return _ZALRELIOTempPipeChannel
        End Get
        Set(ByVal value As String)
            _ZALRELIOTempPipeChannel = value
            ZALRELIOPipeURL = value
            ' Reading the gateway through its getter repairs an empty gateway, possibly writing
            ' the registry, before the join.
            ZALRELIOPipeURL = ZALRELIONamedPipeGateWay & "/" & ZALRELIOTempPipeChannel

        End Set
    End Property

End Class
