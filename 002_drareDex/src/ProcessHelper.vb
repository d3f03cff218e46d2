' Finds a process by ID in the system process list, either to terminate it or to report whether it
' is running.
Imports System.Reflection.MethodBase
Public Module ProcessHelper
  

    Public Sub KillProcessID(ByVal nProcessID As Integer)
        ' For an Integer, Nothing is 0, so an ID of 0 returns without searching.
        If nProcessID = Nothing Then Exit Sub
        Dim sInfoText As String = String.Concat(GetCurrentMethod().Name, ":", GetCurrentMethod().Module.Name)


        Dim keepTrying As Boolean = True
        Dim myLoopCounter As Integer = 50

        ' An exception restarts the whole scan, for up to 50 attempts 200 ms apart, before giving
        ' up silently. A pass with no exception ends the loop even if no process matched.
        Do While (keepTrying)
            Try
                Dim myProcesses() As Process = Process.GetProcesses()

                For Each p As Process In myProcesses
                    If p.Id = nProcessID Then
                        p.Kill()
                        Exit For

                    End If
                Next
                keepTrying = False
            Catch ex As Exception
                myLoopCounter = myLoopCounter - 1
                If myLoopCounter = 0 Then
                    keepTrying = False
                Else
                    System.Threading.Thread.Sleep(200)
                End If
            End Try
        Loop
    End Sub
    ''' <summary>
    ''' Determine if myprocessID is running in the system
    ''' </summary>
    ''' <param name="nProcessID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsProcessActive(ByVal nProcessID As Integer) As Boolean

        Dim sInfoText As String = String.Concat(GetCurrentMethod().Name, ":", GetCurrentMethod().Module.Name)

        Try
            ' The return variable starts as False, so an ID that is not found, or a failed
            ' enumeration, yields False.
            For Each p As Process In Process.GetProcesses()
                If p.Id = nProcessID Then
                    IsProcessActive = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
    End Function
End Module
