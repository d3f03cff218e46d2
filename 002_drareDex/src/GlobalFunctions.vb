' Moves, copies and deletes files, retrying each operation when it throws so that a file briefly
' held by another process can still be handled. Each function runs its own loop: try the
' operation, and on an exception log it through the shared event logger, count the attempt and
' sleep. The loop stops after a fixed or caller-given number of attempts. The move and copy
' functions report the result in a ReturnValue status and message. The delete function returns a
' Boolean instead.
Imports System.IO
Imports cimGlobalErrorHandler
Imports System.Management
Imports System.Threading


Module GlobalFunctions
    ''' <summary>
    ''' This single logger is shared by all three functions, for the entries on each failed attempt
    ''' and on giving up.
    ''' </summary>
    Public objEventLoggingHandler As New cimGlobalErrorHandler.clsEventLogging

    ''' <summary>
    ''' The source and target paths are joined to the file name with no separator, so psSource and
    ''' psTarget must already end with one. For example, "C:\in" and "a.txt" give "C:\ina.txt".
    ''' </summary>
    Public Function MoveFiles(psSource As String, psTarget As String, psFileName As String, psOverwrite As Boolean) As ReturnValue
        Dim objReturnValue As New ReturnValue
        Dim retryCount As Integer
        Dim sourceFileName As String
        Dim targetFileName As String

        ' Status starts True and is cleared only when all attempts fail or the outer Try catches
        ' an exception.
        objReturnValue.ReturnStatus = True

        Try
            sourceFileName = psSource & psFileName
            targetFileName = psTarget & psFileName
            Dim success As Boolean = False
            retryCount = 0

            While Not success
                Try
                    ' The check comes before the attempt, so the eleventh pass exits. That allows
                    ' at most 10 tries.
                    If (retryCount >= 10) Then
                        Exit While
                    End If
                    ' A missing source file is treated as success. Nothing is moved and no error
                    ' is reported.
                    If My.Computer.FileSystem.FileExists(sourceFileName) Then
                        My.Computer.FileSystem.MoveFile(sourceFileName, targetFileName, psOverwrite)
                    End If

                    success = True

                Catch ex1 As IOException
                    objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, sourceFileName + " was in use. Will try again.")
                    retryCount += 1 'If we get an io exception of any kind, the file is in use. Try/again while calling application sleeps
                    Thread.Sleep(125) 'Sleep until the other thread can release the file. 10 retries = 1.25sec
                    ' The message keeps the most recent error even if a later attempt succeeds, so
                    ' callers should check ReturnStatus rather than test whether the message is
                    ' empty.
                    objReturnValue.ReturnStatusMessage = ex1.Message
                Catch ex2 As Exception
                    objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, sourceFileName + " was in use. Will try again.")
                    retryCount += 1 'If we get an io exception of any kind, the file is in use. Try/again while calling application sleeps
                    Thread.Sleep(125) 'Sleep until the other thread can release the file. 10 retries = 1.25sec
                    objReturnValue.ReturnStatusMessage = ex2.Message
                End Try
            End While

            ' The loop can only end without success through the retry-limit exit, so this branch
            ' means every attempt threw.
            If Not success Then
                objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, sourceFileName + " was in use and 125 retries failed. System is moving on.")
                objReturnValue.ReturnStatus = False
            End If
        Catch ex As Exception
            objReturnValue.ReturnStatus = False
            objReturnValue.ReturnStatusMessage = ex.Message
        End Try

        Return objReturnValue
    End Function

    ''' <summary>
    ''' Returns False at once, with no attempts, when the file doesn't exist. Otherwise it tries up
    ''' to nRetryCount times, with a minimum of one, and sleeps nSleepInterval milliseconds after
    ''' every pass.
    ''' </summary>
    Public Function DeleteFileWithRetries(sFileName As String, nRetryCount As Integer, nSleepInterval As Integer) As Boolean
        Dim success As Boolean = False
        Dim errorsThatOccurred As String
        Dim retryCount As Integer

        If My.Computer.FileSystem.FileExists(sFileName) Then
            Dim bDone As Boolean = False
            retryCount = 0
            While Not bDone
                Try
                    My.Computer.FileSystem.DeleteFile(sFileName)
                    success = True
                    bDone = True
                Catch ex As Exception
                    objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, "attempted to delete " & sFileName & " and the attempt failed. Will try again.")
                    retryCount += 1
                    ' With nRetryCount = 3, the third failure makes retryCount 3 and ends the
                    ' loop. That is three attempts and three sleeps. A count of 0 or 1 also stops
                    ' after the first failure.
                    If (retryCount >= nRetryCount) Then
                        errorsThatOccurred = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString)
                        ' The recorded exception text is placed both before and after the summary
                        ' line in the final log entry.
                        errorsThatOccurred = errorsThatOccurred & "Tried to delete " & sFileName & " " & nRetryCount & " times and failed. System is moving on." & vbNewLine & errorsThatOccurred
                        objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, errorsThatOccurred)
                        bDone = True
                    End If
                End Try

                ' This sleep also runs after a successful delete and after the final failure, so
                ' every call that finds the file pauses at least once.
                Thread.Sleep(nSleepInterval)

            End While
        End If

        Return success
    End Function

    ''' <summary>
    ''' Unlike the four-argument overload, this one puts a backslash between folder and name and
    ''' lets the target get a new name. It copies the file, so the source stays in place.
    ''' </summary>
    Public Function MoveFiles(psSource As String, psTarget As String, psFileName As String, psNewFileName As String, psOverwrite As Boolean) As ReturnValue
        Dim objReturnValue As New ReturnValue
        Dim retryCount As Integer
        Dim sourceFileName As String
        Dim targetFileName As String

        objReturnValue.ReturnStatus = True

        Try
            sourceFileName = psSource & "\" & psFileName
            targetFileName = psTarget & "\" & psNewFileName
            Dim success As Boolean = False
            retryCount = 0

            While Not success
                Try
                    If (retryCount >= 10) Then
                        Exit While
                    End If
                    ' As in the other overload, a missing source counts as success and nothing is
                    ' copied.
                    If My.Computer.FileSystem.FileExists(sourceFileName) Then
                        My.Computer.FileSystem.CopyFile(sourceFileName, targetFileName, psOverwrite)
                    End If

                    success = True

                Catch ex1 As IOException
                    objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, sourceFileName + " was in use. Will try again.")
                    retryCount += 1 'If we get an io exception of any kind, the file is in use. Try/again while calling application sleeps
                    Thread.Sleep(125) 'Sleep until the other thread can release the file. 10 retries = 1.25sec
                    objReturnValue.ReturnStatusMessage = ex1.Message
                Catch ex2 As Exception
                    objEventLoggingHandler.EventLog_ACIM_General_Exception(My.Application.Info.AssemblyName, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, sourceFileName + " was in use. Will try again.")
                    retryCount += 1 'If we get an io exception of any kind, the file is in use. Try/again while calling application sleeps
                    Thread.Sleep(125) 'Sleep until the other thread can release the file. 10 retries = 1.25sec
                    objReturnValue.ReturnStatusMessage = ex2.Message
                End Try
            End While
            ' Failure here sets only the status. No give-up entry is written to the event log,
            ' unlike the other overload.
            If Not success Then
                objReturnValue.ReturnStatus = False
            End If
        Catch ex As Exception
            objReturnValue.ReturnStatus = False
            objReturnValue.ReturnStatusMessage = ex.Message
        End Try

        Return objReturnValue
    End Function

End Module
