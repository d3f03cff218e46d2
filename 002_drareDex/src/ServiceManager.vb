Imports System.ServiceProcess

''' <summary>
''' The Low and High wrappers act on the services "CimWinServL" and "CimWinServH".
''' </summary>
Public Class ServiceManager

    ''' <summary>
    ''' Holds a controller only for the duration of one StartService or StopService call, and is
    ''' reset to Nothing afterwards.
    ''' </summary>
    Private _ServiceController As ServiceController


    Public Sub RestartLowService()
        StopService("CimWinServL")
        StartService("CimWinServL")
    End Sub
    Public Sub RestartHighService()
        StopService("CimWinServH")
        StartService("CimWinServH")
    End Sub
    Public Sub StartLowService()
        StartService("CimWinServL")
    End Sub
    Public Sub StartHighService()
        StartService("CimWinServH")
    End Sub
    Public Sub StopLowService()
        StopService("CimWinServL")
    End Sub
    Public Sub StopHighService()
        StopService("CimWinServH")
    End Sub
    Public Function IsLowServiceRunning() As Boolean
        Return (IsServiceRunning("CimWinServL"))
    End Function
    Public Function IsHighServiceRunning() As Boolean
        Return (IsServiceRunning("CimWinServH"))
    End Function

    ' This subroutine requires the ServiceProcess namespace to be imported.
    Private Sub StartService(ByVal ServiceNameIn As String)
        Try
            ' ASSUMPTION:
            ' A service with the name 'ServiceNameIn' exists, and can be started.

            ' Get a service controller that represents the service we wish to
            ' control.
            _ServiceController = New ServiceController(ServiceNameIn)
            ' Start throws if the service is already running or cannot start. The exception is
            ' swallowed, so callers cannot tell failure from success.
            _ServiceController.Start()

        Catch ex As Exception
            ' If failure occurs, perform an alternative behavior.
        Finally
            _ServiceController.Dispose()
            _ServiceController = Nothing
        End Try
    End Sub

    Private Sub StopService(ByVal ServiceNameIn As String)

        Try
            ' ASSUMPTION:
            ' A service with the name 'ServiceNameIn' exists, and can be stopped.
            _ServiceController = New System.ServiceProcess.ServiceController
            With _ServiceController
                .ServiceName = ServiceNameIn
                ' CanStop is False for a service that is not running or does not accept stop
                ' requests, and then nothing happens.
                If .CanStop Then
                    .Stop()
                    .WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
                End If
            End With
        Catch ex As Exception
            ' If failure occurs, perform an alternative behavior.
        Finally
            _ServiceController.Dispose()
            _ServiceController = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Not wrapped in a Try, so a missing service throws to the caller. Any state other than
    ''' Running, including StartPending, returns False.
    ''' </summary>
    Public Function IsServiceRunning(ByVal serviceName As String) As Boolean
        Using sc As New ServiceController(serviceName)

            Return (sc.Status = ServiceControllerStatus.Running)
        End Using
    End Function
End Class
