Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports ServiceWire.NamedPipes
Imports scWCFCommonIntf
Imports Acad = Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' Points the add-ins' AutoCAD settings at the AutoCAD stand-in host for one test: CurrentAcadPath names
''' a script in the test's folder that starts acad.exe with the plug-in there (first input from acad.in, output
''' to acad.log, process id to acad.pid), where the add-in works too, so the C:\ names both use are the same
''' files; the pipe gateway is that folder (a ServiceWire pipe name on Mono must be an absolute path) and the
''' flag file lies in it. Dispose ends the host and puts the settings back.
''' </summary>
Friend Class AcadHost
    Implements IDisposable

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"
    Private Shared ReadOnly Names As String() = {"CurrentAcadPath", "SCIMNamedPipeGateWay", "WCFFlagFileName"}
    Private ReadOnly _kept As New Dictionary(Of String, Object)
    Private ReadOnly _dir As String
    Private _finisher As Thread

    Public Sub New(dir As String, ParamArray startInput As String())
        _dir = dir
        For Each n In Names
            _kept(n) = Registry.GetValue(SCIM_KEY, n, Nothing)
        Next
        Dim bin = Path.GetDirectoryName(GetType(AcadHost).Assembly.Location)
        File.WriteAllLines(Path.Combine(dir, "acad.in"), startInput)
        Dim script = Path.Combine(dir, "acad.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "cd '" & dir & "'" & vbLf & "echo $$ > acad.pid" & vbLf &
                          "exec mono '" & Path.Combine(bin, "acad.exe") & "' '" & Path.Combine(bin, "CabinetRecognition.dll") & "' ""$@"" < acad.in > acad.log 2>&1" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Registry.SetValue(SCIM_KEY, "CurrentAcadPath", script)
        Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", dir)
        Registry.SetValue(SCIM_KEY, "WCFFlagFileName", Path.Combine(dir, "StartWCFServer.txt"))
        ' Mono writes registry changes to disk a few seconds later; the host reads them at once
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            k.Flush()
        End Using
    End Sub

    ''' <summary>The XData string the solids of a saved drawing carry for an application, in drawing order.</summary>
    Public Shared Function XDataOfSolids(drawing As String, application As String) As List(Of String)
        Dim db As New Acad.Database(False, True)
        db.ReadDwgFile(drawing, Acad.FileOpenMode.OpenForReadAndAllShare, False, "")
        Dim values As New List(Of String)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt = CType(tr.GetObject(db.BlockTableId, Acad.OpenMode.ForRead), Acad.BlockTable)
            For Each id As Acad.ObjectId In CType(tr.GetObject(bt(Acad.BlockTableRecord.ModelSpace), Acad.OpenMode.ForRead), Acad.BlockTableRecord)
                Dim xd = tr.GetObject(id, Acad.OpenMode.ForRead).GetXDataForApplication(application)
                If xd IsNot Nothing Then values.Add(CStr(xd.AsArray()(1).Value))
            Next
        End Using
        Return values
    End Function

    Public ReadOnly Property Output As String
        Get
            Dim log = Path.Combine(_dir, "acad.log")
            If Not File.Exists(log) Then Return ""
            Using r As New StreamReader(New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                Return r.ReadToEnd()
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Does the user's part once SCIM stops at the licence check: over the pipe, as another client, it
    ''' keeps AutoCAD running (so the add-in kills no process) and marks the connection command done.
    ''' </summary>
    Public Sub FinishAfterLicenceCheck()
        _finisher = New Thread(
            Sub()
                Dim sw = Stopwatch.StartNew()
                While sw.ElapsedMilliseconds < 120000 AndAlso Not (Output.Contains("SCIM Lock not found") OrElse Output.Contains("Exception. SCIMCONNECT"))
                    Thread.Sleep(200)
                End While
                Try
                    Dim settings As New clsCommonSettings With {.SCIMNamedPipeGateWay = _dir}
                    settings.SCIMTempPipeChannel = File.ReadAllText(Path.Combine(_dir, "StartWCFServer.txt")).Trim()
                    Using client As New NpClient(Of interSCIM__AutoCad_WCF_API)(New NpEndPoint(settings.SCIMPipeURL, 5000))
                        client.Proxy.SetVariable("USERS3", "KEEP AUTOCAD RUNNING")
                        client.Proxy.SetVariable("USERI3", "0")
                    End Using
                Catch ex As Exception
                    Kill()
                End Try
            End Sub) With {.IsBackground = True}
        _finisher.Start()
    End Sub

    Private Sub Kill()
        Try
            Dim pidFile = Path.Combine(_dir, "acad.pid")
            If File.Exists(pidFile) Then
                Dim p = Process.GetProcessById(CInt(File.ReadAllText(pidFile).Trim()))
                If Not p.HasExited Then p.Kill()
            End If
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Kill()
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            For Each n In Names
                If _kept(n) IsNot Nothing Then k.SetValue(n, _kept(n)) Else k.DeleteValue(n, False)
            Next
            k.Flush()
        End Using
    End Sub

End Class
