' Drives AutoCAD to import STEP files and run the SCIMCONNECT command on the result, either for
' one file or for every .stp file in a folder, reporting progress through events.
' RunSCIMinACADAsync packs its arguments into an object array for DoWork on a BackgroundWorker,
' which picks the single or batch routine; the Boolean that routine returns travels through
' RunWorkerCompleted into RunSCIMAsyncCompleted. Both routines call StartAutoCAD to create objWCF
' before SendCommands or any other objWCF call. They then write a one-line .scr script that
' imports the STEP file, run it, wait for AcTranslators processes to exit, and poll USERI3 until
' it reads "0". The batch routine also holds a COM AcadApplication and uses helpers that retry on
' COMException to open, save, activate and close documents.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

'This class is intended to handle AutoCAD Connection

Public Class ACADConnector
    ''' <summary>
    ''' Caps the AcTranslators polling loops: at 100 ms per pass, 3000 passes bound the wait to
    ''' about 300 seconds, on top of the one-second pause before polling starts.
    ''' </summary>
    Private MAX_RETRIES As Integer = 3000

    ''' <summary>
    ''' Raised from RunWorkerCompleted with the Boolean returned by the routine that DoWork chose,
    ''' which is False when that routine caught an exception.
    ''' </summary>
    Public Event RunSCIMAsyncCompleted As RunSCIMAsyncCompletedDelegate
    Public Event TranslateComplete As TranslateCompleteDelegate
    ''' <summary>
    ''' Raised from inside the run routines, so in asynchronous use it fires on the worker thread
    ''' and handlers that touch controls must marshal to the UI thread.
    ''' </summary>
    Public Event ListboxUpdate As ListBoxUpdateDelegate
    Public Event ListboxClear As ListBoxClearDelegate

    Public Delegate Sub ListBoxClearDelegate()
    Public Delegate Sub ListBoxUpdateDelegate(ByVal result As String)
    Public Delegate Sub RunSCIMAsyncCompletedDelegate(ByVal result As Boolean)
    Public Delegate Sub TranslateCompleteDelegate(ByVal result As Boolean)

    ''' <summary>
    ''' The integer value of this enum (Imperial 0, Metric 1) is sent as the MEASUREMENT argument,
    ''' and Metric also triggers a 25.4 scale after import.
    ''' </summary>
    Public Enum UnitType_e
        Imperial
        Metric
    End Enum

    ''' <summary>
    ''' Set only by StartAutoCAD; every method that uses it fails with a NullReferenceException if
    ''' StartAutoCAD has not run first.
    ''' </summary>
    Public objWCF As clsWCFCommunicationLibrary

    ''' <summary>
    ''' Replaced on each RunSCIMinACADAsync call, so it refers only to the most recent run.
    ''' </summary>
    Private m_BackgroundWorker As BackgroundWorker


    ''' <summary>
    ''' Worked example: CurVer "R24.0" loses its first character, giving "24.0", then its ".0",
    ''' giving "24". releaseNumber is then 24 and progID is "AutoCAD.Application.24". Values below 19 fall
    ''' back to "AutoCAD.Application.19" under key "R19.0". If the AutoCAD key is absent under HKCU,
    ''' the ByRef outputs are left unchanged.
    ''' </summary>
    Private Sub GetCurAcadInfo(ByRef progID As String, ByRef exePath As String, ByRef releaseNumber As Double)

        Dim curVer As String
        curVer = ""
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser
        Dim regSubKey As Microsoft.Win32.RegistryKey
        regSubKey = regKey.OpenSubKey("Software\Autodesk\AutoCAD")
        If Not regSubKey Is Nothing Then
            curVer = regSubKey.GetValue("CurVer")
            ' Drops the leading "R" of values such as "R24.0".
            progID = curVer.Substring(1)
            If progID.EndsWith(".0") Then progID = progID.Substring(0, progID.Length - 2)
            releaseNumber = Double.Parse(progID, System.Globalization.CultureInfo.InvariantCulture)
            If releaseNumber < 19.0 Then
                progID = "AutoCAD.Application.19"
                curVer = "R19.0"
            Else
                progID = "AutoCAD.Application." + progID
            End If

            ' Determine the full path of acad.exe.

            regSubKey = regKey.OpenSubKey("Software\Autodesk\AutoCAD\" + curVer)
            ' The release key's own CurVer names the product subkey under HKLM whose AcadLocation
            ' value holds the install folder.
            Dim acadVer As String = regSubKey.GetValue("CurVer")
            regKey = Microsoft.Win32.Registry.LocalMachine
            Dim regSubSubKey As Microsoft.Win32.RegistryKey = regKey.OpenSubKey("Software\Autodesk\AutoCAD\" + curVer + "\" + acadVer)
            exePath = regSubSubKey.GetValue("AcadLocation")
            exePath = exePath + "\acad.exe"
        End If
    End Sub

    ''' <summary>
    ''' Returns at once; the result arrives later through RunSCIMAsyncCompleted. In batch mode
    ''' stepFileName is read as a folder path.
    ''' </summary>
    Public Sub RunSCIMinACADAsync(ByVal stepFileName As String, ByVal cmd As String, ByVal unitType As UnitType_e, RunBatch As Boolean, Optional ByVal ExportFolder As String = "")

        m_BackgroundWorker = New BackgroundWorker()
        AddHandler m_BackgroundWorker.DoWork, New DoWorkEventHandler(AddressOf DoWork)
        AddHandler m_BackgroundWorker.RunWorkerCompleted, New RunWorkerCompletedEventHandler(AddressOf RunWorkerCompleted)
        ' The array order here must match the indices 0 to 4 that DoWork reads back.
        m_BackgroundWorker.RunWorkerAsync(New Object() {stepFileName, cmd, unitType, RunBatch, ExportFolder})
    End Sub

    Private Sub DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' Do some time-consuming work on this thread.
        Dim stepFileName = CType(CType(e.Argument, Object())(0), String)
        Dim cmd = CType(CType(e.Argument, Object())(1), String)
        Dim unitType = CType(CType(e.Argument, Object())(2), UnitType_e)
        Dim RunBatch = CType(CType(e.Argument, Object())(3), Boolean)
        Dim ExportFolder = CType(CType(e.Argument, Object())(4), String)

        ' ExportFolder is forwarded only to the batch routine.
        If RunBatch = True Then

            e.Result = RunSCIMinACADBatch(stepFileName, cmd, unitType, ExportFolder)

        Else

            e.Result = RunSCIMinACAD(stepFileName, cmd, unitType)

        End If
    End Sub

    ''' <summary>
    ''' Both run routines wrap their work in a Try and return False on failure, so Result holds a
    ''' Boolean here.
    ''' </summary>
    Private Sub RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        RaiseEvent RunSCIMAsyncCompleted(CType(e.Result, Boolean))
    End Sub


    Public Function RunSCIMinACAD(ByVal stepFileName As String, ByVal cmd As String, ByVal unitType As UnitType_e) As Boolean

        Dim result As String = ""

        Dim response As String = ""
        ' Only the script's Import line uses this forward-slash form of the path.
        Dim stepFileNameForImport As String = stepFileName.Replace("\", "/")
        Dim sPartName As String = System.IO.Path.GetDirectoryName(stepFileName)
        Dim stepBaseName As String
        Dim isccFileName As String
        Dim sDir As String
        Dim sFile As String
        Dim ACADver As String

        Dim processes() As Process

        ' Registry.GetValue returns Nothing when the key is missing and the default when the value
        ' is missing, so the If covers both cases. ACADver is only tested for "2014", to pick the
        ' Vpoint form.
        ACADver = CStr(If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", "2015"), "2015"))

        Dim i As Integer

        Try
            RaiseEvent ListboxUpdate("Starting CAD System")

            ' Must come before SendCommands, because it creates the objWCF instance that every
            ' later call uses.
            StartAutoCAD()
            SendCommands()
            ' The trailing space acts as Enter, for example "MEASUREMENT 1 " for Metric.
            objWCF.AcadSendCommand(String.Format("MEASUREMENT {0} ", CInt(unitType).ToString))
            ' For bracket.stp, this gives bracket.iscc and bracket.scr in the same folder as the
            ' STEP file, named as the export wrote it (only the Import line takes the / form).
            stepBaseName = System.IO.Path.GetFileNameWithoutExtension(stepFileName)
            isccFileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stepFileName), stepBaseName) & ".iscc"
            sFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stepFileName), stepBaseName) & ".scr"

            ' The script is recreated on every run, so it holds only a single Import command with
            ' the quoted path, ended by a trailing space.
            If File.Exists(sFile) Then
                System.IO.File.Delete(sFile)
                Using sw As StreamWriter = File.CreateText(sFile)
                    sw.Write("Import " & Chr(34) & stepFileNameForImport & Chr(34) & " ")
                End Using
            Else
                Using sw As StreamWriter = File.CreateText(sFile)
                    sw.Write("Import " & Chr(34) & stepFileNameForImport & Chr(34) & " ")
                End Using
            End If


            RaiseEvent ListboxUpdate("Starting Solid-CIM")

            ' USERS5 carries the .iscc path into AutoCAD and is set before the script and
            ' SCIMCONNECT run.
            objWCF.AcadSendCommand("SETVAR USERS5 " & isccFileName & vbCr)

            RaiseEvent ListboxUpdate("Running Script and Importing Step File")

            objWCF.AcadSendCommand("_script" & vbCr & sFile & vbCr)

            RaiseEvent ListboxUpdate("Step File Import Complete")

            ' The one-second pause gives the translator process time to appear. The loop then runs
            ' while any AcTranslators process exists, stopping after MAX_RETRIES passes.
            System.Threading.Thread.Sleep(1000)
            processes = System.Diagnostics.Process.GetProcessesByName("AcTranslators")

            While (processes.Length > 0 And i < MAX_RETRIES)
                processes = System.Diagnostics.Process.GetProcessesByName("AcTranslators")
                System.Threading.Thread.Sleep(100)
                i = i + 1
            End While

            ' Raised once the loop ends, whether the translators exited or the pass limit was
            ' reached.
            RaiseEvent TranslateComplete(True)

            If unitType = UnitType_e.Metric Then
                ' Scales every object about 0,0,0 by 25.4, so an edge 2 units long becomes 50.8.
                objWCF.AcadSendCommand("SCALE" & vbCr & "all" & vbCr & vbCr & "0,0,0 25.4" & vbCr)
            End If


            ' Both forms set the view direction to 1,-1,1. Only a version string containing "2014"
            ' gets the form without the dash.
            If ACADver.Contains("2014") Then
                objWCF.AcadSendCommand("Vpoint" & vbCr & "1,-1,1" & vbCr)
            Else
                objWCF.AcadSendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
            End If

            System.Threading.Thread.Sleep(1000)

            ' SendCommands set USERI3 to 1 beforehand, so the poll below waits for SCIMCONNECT to
            ' bring it back to 0.
            objWCF.AcadSendCommand("SCIMCONNECT" & vbCr)

            System.Threading.Thread.Sleep(2000)
            Dim sVal As String
            Try
                ' The poll has no pass limit. It ends when USERI3 reads "0" or when GetVar throws,
                ' in which case the exception is swallowed and the method carries on. DoEvents
                ' pumps messages for the current thread between polls.
                Do
                    sVal = objWCF.GetVar("USERI3")
                    If sVal = "0" Then Exit Do
                    System.Threading.Thread.Sleep(1000)
                    System.Windows.Forms.Application.DoEvents()
                Loop
            Catch ex As Exception
                Dim msg As String
                msg = ex.Message.ToString
            End Try

            ' SendCommands reset USERS3 to ".", so the process is killed unless the value was
            ' changed to exactly "KEEP AUTOCAD RUNNING". Only the first acad process found is
            ' killed.
            If objWCF.GetVar("USERS3") <> "KEEP AUTOCAD RUNNING" Then
                processes = System.Diagnostics.Process.GetProcessesByName("acad")
                If processes.Length > 0 Then
                    processes(0).Kill()
                End If

            End If


        Catch ex As Exception
            ' In asynchronous use this message box is shown from the worker thread.
            MessageBox.Show("Cannot create or attach to AutoCAD object." & ex.ToString)
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Dir is a folder. The STEP files directly inside it are processed one after another in the
    ''' order GetFiles returns them, reusing the same AutoCAD session.
    ''' </summary>
    Public Function RunSCIMinACADBatch(ByVal Dir As String, ByVal cmd As String, ByVal unitType As UnitType_e, ByVal ExportFolder As String) As Boolean

        Dim result As String = ""

        Dim response As String = ""
        ' This value is replaced for each part inside the loop.
        Dim isccFileName As String = Dir.Replace("\", "/")
        Dim sPartName As String = System.IO.Path.GetDirectoryName(Dir)
        Dim dxfFileName As String
        Dim sFinalFile As String
        Dim sDir As String
        Dim sFile As String
        Dim ACADver As String
        Dim exportDir As String


        ACADver = CStr(If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", "2021"), "2021"))


        ' For example, C:\parts gives C:\parts\SCIM\, which is created if needed and written to
        ' the registry for each part.
        exportDir = Dir & "\SCIM\"

        Dim processes() As Process

        Dim i As Integer

        Dim app As Autodesk.AutoCAD.Interop.AcadApplication


        Dim retries = 50
        Dim retryCount = 0

        Dim AcadObjexists As Boolean = False


        Dim ACADTypeObj As System.Type

        Dim ACADObjCreated As Boolean = False

        Dim objACADcurrDoc As Autodesk.AutoCAD.Interop.AcadDocument


        Dim openFileName As String = ""

        Try
            RaiseEvent ListboxUpdate("Starting CAD System")

            StartAutoCAD()
            System.Threading.Thread.Sleep(2000)
            ' Attaches to a running AutoCAD or creates one, up to 50 attempts one second apart. If
            ' every attempt fails, app stays Nothing and its first use throws, which the outer
            ' Catch turns into False.
            While Not (AcadObjexists Or retryCount = retries)
                Try
                    Try
                        app = CType(System.Runtime.InteropServices.Marshal.GetActiveObject("AutoCAD.Application"),
                           Autodesk.AutoCAD.Interop.AcadApplication)
                    Catch ex As Exception
                        ACADTypeObj = Type.GetTypeFromProgID("AutoCAD.Application")
                        app = CType(System.Activator.CreateInstance(ACADTypeObj), Autodesk.AutoCAD.Interop.AcadApplication)
                    End Try


                    AcadObjexists = True
                Catch ex As Exception
                    AcadObjexists = False
                    retryCount = retryCount + 1
                    System.Threading.Thread.Sleep(1000)

                End Try

            End While
            Dim di As New IO.DirectoryInfo(Dir)
            ' Only files with the .stp extension directly in Dir are taken; subfolders are not
            ' searched.
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.stp", System.IO.SearchOption.TopDirectoryOnly)
            Dim fi As IO.FileInfo
            Dim sDefaultTemplate As String
            sDefaultTemplate = "acad.dwt"


            If Not System.IO.Directory.Exists(exportDir) Then
                System.IO.Directory.CreateDirectory(exportDir)
            End If

            ' For C:\parts\bracket.stp the part uses bracket.dxf, bracket.iscc and bracket.scr in
            ' C:\parts.
            For Each fi In aryFi
                RaiseEvent ListboxUpdate("Processing Part: " & fi.Name)

                dxfFileName = Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".dxf"

                isccFileName = Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".iscc"

                sFile = Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".scr"


                IsAutoCADReady(app)

                objWCF.SetDocumentMode(False)
                ' An existing .dxf for the part is opened. Otherwise the QNEW template is opened
                ' and saved as the part's .dwg, or else acad.dwt is used when it exists in
                ' TemplateDwgPath. If neither template exists, no document is opened and
                ' openFileName keeps its previous value.
                If File.Exists(dxfFileName) Then

                    IsAutoCADReady(app)
                    objACADcurrDoc = OpenDoc(app, dxfFileName)
                    ActivateDoc(objACADcurrDoc)

                    openFileName = dxfFileName

                Else

                    If System.IO.File.Exists(app.Preferences.Files.QNewTemplateFile) Then
                        objACADcurrDoc = OpenDoc(app, app.Preferences.Files.QNewTemplateFile)
                        IsAutoCADReady(app)
                        ' Saving under the part's name gives the document the FullName that
                        ' CloseOtherDocs later compares against openFileName.
                        SaveDoc(objACADcurrDoc, Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".dwg")
                        ActivateDoc(objACADcurrDoc)

                        openFileName = Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".dwg"

                    Else
                        If System.IO.File.Exists(app.Preferences.Files.TemplateDwgPath & "\" & sDefaultTemplate) Then

                            objACADcurrDoc = app.Documents.Add("acad.dwt")
                            IsAutoCADReady(app)
                            SaveDoc(objACADcurrDoc, Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".dwg")
                            ActivateDoc(objACADcurrDoc)

                            openFileName = Dir & "\" & System.IO.Path.GetFileNameWithoutExtension(fi.FullName) & ".dwg"

                        End If
                    End If

                End If

                ' Closes every other document without saving, so only the part's drawing stays
                ' open for the script.
                CloseOtherDocs(app, openFileName)

                SendCommands()
                objWCF.AcadSendCommand(String.Format("MEASUREMENT {0} ", CInt(unitType).ToString))

                If File.Exists(sFile) Then
                    System.IO.File.Delete(sFile)
                End If

                ' Unlike the single-file routine, the Import line here keeps the backslash path
                ' from fi.FullName.
                Using sw As StreamWriter = File.CreateText(sFile)
                    sw.Write("Import " & Chr(34) & fi.FullName & Chr(34) & " ")
                End Using


                objWCF.AcadSendCommand("SETVAR USERS5 " & isccFileName & vbCr)

                ' USERS2 is set to "ACIM" only in batch runs.
                objWCF.AcadSendCommand("SETVAR USERS2 ACIM" & vbCr)

                ' Written again for each part, always with the same exportDir.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ExportFolder", exportDir)

                objWCF.AcadSendCommand("_script" & vbCr & sFile & vbCr)

                System.Threading.Thread.Sleep(1000)
                processes = System.Diagnostics.Process.GetProcessesByName("AcTranslators")

                ' IDX is reset for each part, so every part gets its own MAX_RETRIES budget.
                Dim IDX As Integer = 0

                While (processes.Length > 0 And IDX < MAX_RETRIES)
                    processes = System.Diagnostics.Process.GetProcessesByName("AcTranslators")
                    System.Threading.Thread.Sleep(100)
                    IDX = IDX + 1
                End While


                If unitType = UnitType_e.Metric Then
                    objWCF.AcadSendCommand("SCALE" & vbCr & "all" & vbCr & vbCr & "0,0,0 25.4" & vbCr)
                End If

                If ACADver.Contains("2014") Then
                    objWCF.AcadSendCommand("Vpoint" & vbCr & "1,-1,1" & vbCr)
                Else
                    objWCF.AcadSendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
                End If
                objWCF.AcadSendCommand("ZOOM EXTENTS ")

                System.Threading.Thread.Sleep(1000)

                objWCF.AcadSendCommand("SCIMCONNECT" & vbCr)

                Dim sVal As String
                Try
                    ' Same unbounded wait on USERI3 as in the single-file routine, repeated for
                    ' each part.
                    Do
                        sVal = objWCF.GetVar("USERI3")
                        If sVal = "0" Then Exit Do
                        System.Threading.Thread.Sleep(1000)
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                Catch ex As Exception
                    Dim msg As String
                    msg = ex.Message.ToString
                End Try

            Next

            objWCF.SetDocumentMode(False)
            ' The kill check runs once, after all parts, using the USERS3 value left by the last
            ' part.
            If objWCF.GetVar("USERS3") <> "KEEP AUTOCAD RUNNING" Then
                processes = System.Diagnostics.Process.GetProcessesByName("acad")
                If processes.Length > 0 Then
                    processes(0).Kill()
                End If
            End If


            ' In batch mode TranslateComplete fires only once, after every part and the optional
            ' kill.
            RaiseEvent TranslateComplete(True)

        Catch ex As Exception
            MessageBox.Show("Cannot create or attach to AutoCAD object." & ex.ToString)
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Replaces objWCF with a new clsWCFCommunicationLibrary, dropping any earlier instance.
    ''' </summary>
    Public Sub StartAutoCAD()
        objWCF = New clsWCFCommunicationLibrary
    End Sub

    Public Sub HideACAD()
        objWCF.HideACAD()
    End Sub

    Public Sub ShowACAD()
        objWCF.ShowACAD()
    End Sub
    ''' <summary>
    ''' FILEDIA 0 makes file commands read paths from the command line, which the script's Import
    ''' line relies on, and SDI 1 sets single-document mode. USERI3 is set to 1 so the wait after
    ''' SCIMCONNECT blocks until it returns to 0. USERS3 and USERS4 are reset to "." so a value left
    ''' over from an earlier run cannot carry over.
    ''' </summary>
    Public Sub SendCommands()

        objWCF.SetVar("USERI3", CStr(1))
        objWCF.AcadSendCommand("FILEDIA 0 ")
        objWCF.AcadSendCommand("SDI 1 ")

        objWCF.AcadSendCommand("SETVAR USERS4 ." & vbCr)
        objWCF.AcadSendCommand("SETVAR USERS3 ." & vbCr)

    End Sub

    ''' <summary>
    ''' Polls GetAcadState every 100 ms until AutoCAD reports it is quiescent. A COMException
    ''' restarts the wait without delay or limit, so the method returns only once AutoCAD is idle.
    ''' </summary>
    Private Sub IsAutoCADReady(ByRef oApp As Autodesk.AutoCAD.Interop.AcadApplication)
        Dim blnIsready As Boolean
        Dim retries As Integer
        Dim retrycount As Integer

        blnIsready = False
        While Not blnIsready
            Try
                While Not oApp.GetAcadState.IsQuiescent
                    System.Threading.Thread.Sleep(100)
                End While
                blnIsready = True
            Catch ex As COMException
                blnIsready = False
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Retries Activate every 100 ms until it succeeds without a COMException; any other exception
    ''' propagates to the caller.
    ''' </summary>
    Private Sub ActivateDoc(ByRef oDoc As Autodesk.AutoCAD.Interop.AcadDocument)


        Dim blnIsready As Boolean

        blnIsready = False
        While Not blnIsready
            Try

                oDoc.Activate()

                blnIsready = True
            Catch ex As COMException

                System.Threading.Thread.Sleep(100)
                blnIsready = False
            End Try
        End While
    End Sub


    ''' <summary>
    ''' The result is returned by assigning to the function name. Open and Activate are retried
    ''' together every 100 ms until both succeed without a COMException.
    ''' </summary>
    Private Function OpenDoc(ByRef oApp As Autodesk.AutoCAD.Interop.AcadApplication, FileName As String) As Autodesk.AutoCAD.Interop.AcadDocument


        Dim blnIsready As Boolean

        blnIsready = False
        While Not blnIsready
            Try

                OpenDoc = oApp.Documents.Open(FileName)

                OpenDoc.Activate()

                blnIsready = True
            Catch ex As COMException

                System.Threading.Thread.Sleep(100)
                blnIsready = False
            End Try
        End While
    End Function

    ''' <summary>
    ''' Saves in the AutoCAD 2004 DWG format, retrying every 100 ms on COMException.
    ''' </summary>
    Private Sub SaveDoc(ByRef oDoc As Autodesk.AutoCAD.Interop.AcadDocument, FileName As String)


        Dim blnIsready As Boolean

        blnIsready = False
        While Not blnIsready
            Try

                oDoc.SaveAs(FileName, Autodesk.AutoCAD.Interop.Common.AcSaveAsType.ac2004_dwg)

                blnIsready = True
            Catch ex As COMException

                System.Threading.Thread.Sleep(100)
                blnIsready = False
            End Try
        End While
    End Sub
    ''' <summary>
    ''' The path comparison is an exact, case-sensitive string match. If a COMException interrupts
    ''' the loop, the whole enumeration restarts, and documents already closed no longer appear in
    ''' the collection.
    ''' </summary>
    Private Sub CloseOtherDocs(ByRef oApp As Autodesk.AutoCAD.Interop.AcadApplication, ByVal CurrentPart As String)
        Dim blnIsready As Boolean
        Dim oDoc As Autodesk.AutoCAD.Interop.AcadDocument

        blnIsready = False
        While Not blnIsready
            Try
                For Each oDoc In oApp.Documents
                    If oDoc.FullName <> CurrentPart Then
                        oDoc.Activate()
                        oDoc.Close(False)
                    End If
                Next
                blnIsready = True
            Catch ex As COMException
                System.Threading.Thread.Sleep(100)
                blnIsready = False
            End Try
        End While
    End Sub

End Class
