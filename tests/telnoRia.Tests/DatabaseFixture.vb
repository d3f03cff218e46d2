Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Opens the telnoRia database once for all tests, as the program does: New clsInterface with the
''' connection name that db/start-db.sh registers. The program and work folders it reads keep their
''' Windows names (C:\Router-CIM, C:\zalrelio_work), which land as files of those literal names in a
''' folder of the test run, made the current one (README, "Paths"); errors the code reports (and
''' swallows) are collected from the trace.
''' </summary>
Public Class DatabaseFixture
    Implements IDisposable

    Public Const ConnectionName As String = "telnoRia"
    Public ReadOnly Data As telnoRia.clsInterface
    Public ReadOnly Folder As String
    Public ReadOnly Errors As New ReportedErrors()
    ''' <summary>The errors reported while the database was opened.</summary>
    Public ReadOnly OpenErrors As String
    ''' <summary>A prefix no earlier run used, so records made by the tests never meet old ones.</summary>
    Public ReadOnly RunTag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _previousFolder As String = Environment.CurrentDirectory

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "telnoRia.Tests", RunTag)
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Const key As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM"
        Registry.SetValue(key, "SuppressErrorDialogs", "1")
        Registry.SetValue(key, "AppFolder", "C:\Router-CIM")
        Registry.SetValue(key, "ZALRELIOWorkLoc", "C:\zalrelio_work")
        Trace.Listeners.Add(Errors)
        Data = New telnoRia.clsInterface(False, False, ConnectionName, True)
        OpenErrors = Errors.TakeAll()
    End Sub

    ''' <summary>Runs a statement on the database straight, past the code under test, with its values as parameters.</summary>
    Public Function Execute(sql As String, ParamArray values() As Object) As Object
        Dim connection = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings", ConnectionName, ""))
        Using conn As New MySqlConnector.MySqlConnection(connection)
            conn.Open()
            Using cmd As New MySqlConnector.MySqlCommand(sql, conn)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Trace.Listeners.Remove(Errors)
        Environment.CurrentDirectory = _previousFolder
    End Sub

End Class

''' <summary>The error reports written to the trace while a test runs.</summary>
Public Class ReportedErrors
    Inherits TraceListener

    Public ReadOnly Messages As New List(Of String)

    Public Overrides Sub Write(message As String)
    End Sub

    Public Overrides Sub WriteLine(message As String)
        SyncLock Messages
            Messages.Add(message)
        End SyncLock
    End Sub

    Public Overrides Sub TraceEvent(eventCache As TraceEventCache, source As String, eventType As TraceEventType, id As Integer, message As String)
        If eventType <= TraceEventType.Error Then WriteLine(message)
    End Sub

    Public Overrides Sub TraceEvent(eventCache As TraceEventCache, source As String, eventType As TraceEventType, id As Integer, format As String, ParamArray args() As Object)
        If eventType <= TraceEventType.Error Then WriteLine(If(args Is Nothing, format, String.Format(format, args)))
    End Sub

    ''' <summary>Fails with the reports when the code reported an error since the last call.</summary>
    Public Sub AssertNone()
        Dim all = TakeAll()
        Assert.True(all = "", all)
    End Sub

    Public Function TakeAll() As String
        SyncLock Messages
            Dim all = String.Join(Environment.NewLine, Messages)
            Messages.Clear()
            Return all
        End SyncLock
    End Function

End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of DatabaseFixture)
End Class
