' Provides machine-level helpers for restarting or shutting down Windows and for checking whether
' a directory path is reachable. Power control can take three routes. A WMI route invokes
' Win32Shutdown on each Win32_OperatingSystem instance. A native route enables the shutdown
' privilege on the process token and then calls ExitWindowsEx. The public ShutdownComputer and
' RestartComputer instead launch the shutdown command with a clamped delay. The module also holds
' shared logger and routine-repository instances that other code logs through.
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.management
Imports System.Security
Imports System.IO
Public Module ComputerFunctionsHelper


#Region "ShutDown Commmands"
    Public Structure LUID
        Public LowPart As UInt32
        Public HighPart As UInt32
    End Structure

    Public Structure LUID_AND_ATTRIBUTES
        Public Luid As LUID
        Public Attributes As UInt32
    End Structure
    ''' <summary>
    ''' The ByValArray of size one lays out a single inline LUID_AND_ATTRIBUTES, so the array
    ''' assigned before marshalling must have exactly one element and PrivilegeCount must be 1.
    ''' </summary>
    Public Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As UInt32
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=1)>
        Public Privileges() As LUID_AND_ATTRIBUTES
    End Structure

    Const ANYSIZE_ARRAY = 1
    Const SE_PRIVILEGE_ENABLED = 2
    Const TOKEN_QUERY = 8
    Const TOKEN_ADJUST_PRIVILEGES = 32
    Const SE_SHUTDOWN_NAME = "SeShutdownPrivilege"
    ''' <summary>
    ''' These exit flags are bit values that can be added together, for example EWX_SHUTDOWN +
    ''' EWX_FORCE gives 5.
    ''' </summary>
    Const EWX_LOGOFF = 0
    Const EWX_SHUTDOWN = 1
    Const EWX_REBOOT = 2
    Const EWX_FORCE = 4
    Const EWX_POWEROFF = 8
    Const EWX_FORCEIFHUNG = 16


    <DllImport("kernel32.dll", ExactSpelling:=True, SetLastError:=True)>
    Private Function GetCurrentProcess() As IntPtr
        'This is a dummy declaration needed by several routines.
    End Function

    <DllImport("advapi32.dll", ExactSpelling:=True, SetLastError:=True)>
    Private Function OpenProcessToken(
        ByVal h As IntPtr, ByVal acc As Int32, ByRef phtok As IntPtr) As Boolean
        'This is a dummy declaration needed by several routines.
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Public Function LookupPrivilegeValue(
      ByVal lpSystemName As String, ByVal lpName As String,
      ByRef lpLuid As LUID) As Boolean
        'This is a dummy declaration needed by several routines.
    End Function

    <DllImport("advapi32.dll", SetLastError:=True, ExactSpelling:=True)>
    Private Function AdjustTokenPrivileges(ByVal htok As IntPtr, ByVal disall As Boolean,
                    ByRef newst As TOKEN_PRIVILEGES, ByVal len As Int32,
                    ByVal prev As IntPtr, ByVal relen As IntPtr) As Boolean
        'This is a dummy declaration needed by several routines.
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True, SetLastError:=True)>
    Private Function CloseHandle(ByVal h As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", ExactSpelling:=True, SetLastError:=True)>
    Private Function ExitWindowsEx(ByVal flg As Int32, ByVal rea As Int32) As Boolean
        'This is a dummy declaration needed by several routines.
    End Function

    Private Sub Shutdown()

        'Reboot the Operating system
        Try
            Dim ComputerName = Environment.MachineName
            Dim oConn As ConnectionOptions = New ConnectionOptions()
            ' Win32Shutdown needs the shutdown privilege, which WMI enables for the call only when
            ' EnablePrivileges is set.
            oConn.EnablePrivileges = True

            ' connect to WMI namespace with the new connection credential
            Dim oScope As ManagementScope = New ManagementScope("\\" + ComputerName + "\root\CIMV2", oConn)
            oScope.Connect()

            Dim oQuery As SelectQuery = New SelectQuery("Win32_OperatingSystem")
            Dim oSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(oScope, oQuery)

            ' set shutdown method
            Dim os As ManagementObject
            ' Each returned operating-system instance gets its own Win32Shutdown call with the
            ' reboot flag. Management and access errors fall into empty catches, so the caller
            ' gets no sign of failure.
            For Each os In oSearcher.Get

                Dim shtdwn As ManagementBaseObject = os.GetMethodParameters("Win32Shutdown")
                shtdwn("Flags") = EWX_REBOOT
                os.InvokeMethod("Win32Shutdown", shtdwn, Nothing)
            Next

        Catch eInvalidScope As System.Management.ManagementException
        Catch eAccessDenied As System.UnauthorizedAccessException
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: open the token with adjust rights, look up the privilege LUID, and enable
    ''' the privilege, all before ExitWindowsEx, which refuses shutdown or reboot unless
    ''' SeShutdownPrivilege is active.
    ''' </summary>
    Private Sub DoExitWindows(ByVal flg As Int32)
        Dim hdle As IntPtr
        Dim newst As LUID
        Dim htok As IntPtr
        Dim rslt As Boolean

        ' Get the process token.
        hdle = GetCurrentProcess()
        rslt = OpenProcessToken(hdle, TOKEN_QUERY + TOKEN_ADJUST_PRIVILEGES, htok)
        ' Get the LUID for shutdown privilege.
        rslt = LookupPrivilegeValue(Nothing, SE_SHUTDOWN_NAME, _
                                    newst)
        ' Enable shutdown privilege in the access token of this process.
        Dim tp As TOKEN_PRIVILEGES
        tp.PrivilegeCount = 1
        tp.Privileges = New LUID_AND_ATTRIBUTES(0) {}
        tp.Privileges(0).Luid = newst
        tp.Privileges(0).Attributes = SE_PRIVILEGE_ENABLED
        ' A buffer length of 0 with zero pointers asks for no copy of the previous privilege
        ' state.
        Call AdjustTokenPrivileges(htok, False, tp, 0, IntPtr.Zero, IntPtr.Zero)
        If htok <> IntPtr.Zero Then
            CloseHandle(htok)
        End If

        ' Exit Windows with the given flags.
        Call ExitWindowsEx(flg, 0)
    End Sub

    ''' <summary>
    ''' Delays outside 0 to 99 seconds become 5. So ShutdownComputer(120) runs "shutdown -s -t 5",
    ''' ShutdownComputer(30) runs "shutdown -s -t 30", and the default 0 shuts down at once.
    ''' </summary>
    Public Sub ShutdownComputer(Optional ByVal time As Integer = 0)
        'Time is in seconds until computer is shutdown
        If time > 99 Or time < 0 Then
            time = 5
        End If
        Process.Start("shutdown", "-s -t " & time.ToString)
    End Sub

    Public Sub RestartComputer(Optional ByVal time As Integer = 0)
        'Time is in seconds until computer is shutdown
        If time > 99 Or time < 0 Then
            time = 5
        End If
        ' Uses the same clamping as ShutdownComputer, while -r asks for a restart instead of a
        ' power-off.
        Process.Start("shutdown", "-r -t " & time.ToString)
    End Sub

#End Region

    ''' <summary>
    ''' These module-level instances are shared program-wide, and GetACADProcessID and
    ''' PostGeneralNotification log through objGlobalEventHandler.
    ''' </summary>
    Public objGlobalEventHandler As New cimGlobalErrorHandler.clsEventLogging
    Public objGlobalFunctions As New drareDex.clsGlobalRoutineRepository

#Region "UNC Directory access"
    Public Function DoesSharedDirectoryExist(ByVal directory As String) As Boolean
        Dim ReturnValue = False
        Dim di As New DirectoryInfo(directory)
        Try
            ' DirectoryInfo.Exists returns False for a missing or unreachable path rather than
            ' throwing, so the result stays False and the message box appears only for other
            ' failures.
            If di.Exists Then

                ReturnValue = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return ReturnValue
    End Function

#End Region


End Module
