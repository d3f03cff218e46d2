' Drives an AutoCAD session through the objWCF communication object to import a STEP file, run a
' generated script and then start SCIMCONNECT. RunSCIMinACADAsync runs the synchronous
' RunSCIMinACAD on a BackgroundWorker, and the worker's completion raises RunSCIMAsyncCompleted
' with its Boolean result. RunSCIMinACAD calls StartAutoCAD and SendCommands first, writes a .scr
' file beside the STEP file, and sends commands in a fixed order. It then polls until the
' translator process is gone and USERI3 returns to "0", and may kill acad processes. Progress is
' reported through the ListboxUpdate, TranslateComplete and SCIMConnectComplete events.
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports Solid_CIM
Imports System.Diagnostics

Namespace Solid_CIM

Public Class ACADConnector
    'Make retry longer
    Private MAX_RETRIES As Integer = 3000
    ''' <summary>
    ''' Replaced each time StartAutoCAD runs, so HideACAD, ShowACAD and SendCommands fail with a
    ''' null reference until it has been set.
    ''' </summary>
    Public objWCF As clsWCFCommunicationLibrary
    ''' <summary>
    ''' When True, RunSCIMinACAD sends USERS2 ACIM before the script and kills acad at the end,
    ''' whatever USERS3 holds.
    ''' </summary>
    Public SCIMConnectACIM As Boolean = False

    Public Delegate Sub ListBoxUpdateDelegate(ByVal result As String)
    Public Delegate Sub RunSCIMAsyncCompletedDelegate(ByVal result As Boolean)
    Public Delegate Sub SCIMConnectDelegate(ByVal result As String)
    Public Delegate Sub TranslateCompleteDelegate(ByVal result As Boolean)

    Public Event RunSCIMAsyncCompleted As RunSCIMAsyncCompletedDelegate
    Public Event TranslateComplete As TranslateCompleteDelegate
    Public Event ListboxUpdate As ListBoxUpdateDelegate
    Public Event SCIMConnectComplete As SCIMConnectDelegate
    Private m_BackgroundWorker As System.ComponentModel.BackgroundWorker

    Private Sub GetCurAcadInfo(ByRef progID As String, ByRef exePath As String, ByRef pID As Double)
        Dim CurVerKey As RegistryKey
        Dim ExeKey As String
        Dim curVerStr As String = ""
        Dim CurrUser As RegistryKey


        ' Get the current version from the registry
        CurrUser = Registry.CurrentUser
        CurVerKey = CurrUser.OpenSubKey("Software\Autodesk\AutoCAD")

        If Not CurVerKey Is Nothing Then
            curVerStr = CurVerKey.GetValue("CurVer")

            ' Create a ProgID based on the current version
            progID = curVerStr.Substring(1)
            If progID.EndsWith(".0") Then progID = progID.Substring(0, progID.Length - 2)
            pID = Double.Parse(progID, System.Globalization.CultureInfo.InvariantCulture)
            If pID < 19.0 Then
                progID = "AutoCAD.Application.19"
                curVerStr = "R19.0"
            Else
                progID = "AutoCAD.Application." & progID
            End If
            ' Get the AutoCAD executable path from the registry
            CurVerKey = CurrUser.OpenSubKey("Software\Autodesk\AutoCAD\" & curVerStr)
            ExeKey = CurVerKey.GetValue("CurVer")
            CurrUser = Registry.LocalMachine
            Dim AcadKey As RegistryKey = CurrUser.OpenSubKey("Software\Autodesk\AutoCAD\" & curVerStr & "\" & ExeKey)
            exePath = AcadKey.GetValue("AcadLocation")
            exePath = exePath & "\acad.exe"
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new worker. The argument array order must match the indexes DoWork
    ''' reads.
    ''' </summary>
    Public Sub RunSCIMinACADAsync(ByVal stepFileName As String, ByVal cmd As String, ByVal unitType As UnitType_e)
        Me.m_BackgroundWorker = New System.ComponentModel.BackgroundWorker
        AddHandler Me.m_BackgroundWorker.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf Me.DoWork)
        AddHandler Me.m_BackgroundWorker.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf Me.RunWorkerCompleted)
        Me.m_BackgroundWorker.RunWorkerAsync(New Object() {stepFileName, cmd, unitType})
    End Sub
    Private Sub DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim stepfile As String = CType(CType(e.Argument, Object())(0), String)
        Dim cmd As String = CType(CType(e.Argument, Object())(1), String)
        ' The boxed enum is converted to Int32 and then implicitly back to UnitType_e.
        Dim UType As UnitType_e = CType(CType(e.Argument, Object())(2), Int32)
        e.Result = RunSCIMinACAD(stepfile, cmd, UType)
    End Sub
    Private Sub RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        RaiseEvent RunSCIMAsyncCompleted(CBool(e.Result))
    End Sub
    Public Function RunSCIMinACAD(ByVal stepFileName As String, ByVal cmd As String, ByVal unitType As UnitType_e) As Boolean
        Dim sDisplay As String = ""
        Dim sTranslate As String = ""
        Dim k As Integer
        Dim acadKilled As Object
        Dim stepFileNameSlash As String = stepFileName.Replace("\", "/")
        'Handles extra directory.
        Dim strdirectoryonly As String = System.IO.Path.GetDirectoryName(stepFileName)
        ' Registry.GetValue returns "2015" when the value is missing and Nothing when the key is
        ' missing. Ver is used only to choose the Vpoint form below.
        Dim Ver As String = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", "2015")
        Try

            Dim physvar As String
            Dim stepBaseName As String
            Dim isccFileName As String
            Dim scriptName As String
            Dim scriptCommand As String

            RaiseEvent ListboxUpdate("Starting CAD System")
            StartAutoCAD()
            SendCommands()
            ' For Metric this sends "MEASUREMENT 1 ", and the trailing space acts as Enter on the
            ' command line.
            physvar = String.Format("MEASUREMENT {0} ", CInt(unitType).ToString())
            objWCF.AcadSendCommand(physvar) 'sets inches or centimeters    
            objWCF.AcadSendCommand("FILEDIA 0 ")  'Allows for the command line interface            
            'Set iscc file path            
            stepBaseName = Path.GetFileNameWithoutExtension(stepFileNameSlash)
            'userName.iscc file located in inputstepfile folder.
            isccFileName = Path.Combine(Path.GetDirectoryName(stepFileNameSlash), stepBaseName) + ".iscc"

            scriptName = System.IO.Path.Combine(Path.GetDirectoryName(stepFileNameSlash), stepBaseName) + ".scr"

            ' Both branches leave the script holding exactly one Import line, because CreateText
            ' overwrites any existing file.
            If System.IO.File.Exists(scriptName) = True Then
                System.IO.File.Delete(scriptName)
                Using sw As StreamWriter = File.CreateText(scriptName)
                    ' Chr(34) quotes the path so that spaces survive, and the trailing space ends
                    ' the command.
                    sw.Write("Import" + " " + Chr(34) + stepFileNameSlash + Chr(34) + " ")
                End Using
            Else
                Using sw As StreamWriter = File.CreateText(scriptName)
                    sw.Write("Import" + " " + Chr(34) + stepFileNameSlash + Chr(34) + " ")
                End Using
            End If
            'this version writes the setvar users5 filename.iscc to the same directory as the stepfile.
            RaiseEvent ListboxUpdate("Starting Solid-CIM")

            ' USERS5 carries the .iscc path into the AutoCAD session for the code that runs after
            ' the script.
            scriptCommand = "SETVAR USERS5 " + isccFileName
            objWCF.AcadSendCommand(scriptCommand + ControlChars.Cr) 'sets script name and path.

            RaiseEvent ListboxUpdate("Running Script and Importing Step File")
            If SCIMConnectACIM = True Then
                objWCF.AcadSendCommand("USERS2" & vbCr & "ACIM" & vbCr)
            End If
            ' Each carriage return acts as Enter: one starts _script and the next submits the file
            ' name.
            objWCF.AcadSendCommand("_script" + ControlChars.Cr + scriptName + ControlChars.Cr) 'Runs Solid-CIM script file.

            RaiseEvent ListboxUpdate("Step File Import Complete")

            System.Threading.Thread.Sleep(1000)
            Dim AcadTranslater As Process() = Process.GetProcessesByName("AcTranslators")
            ' Ends when no AcTranslators process remains or the retry count runs out. A timeout is
            ' not reported, and TranslateComplete(True) is raised either way.
            Do While AcadTranslater.Length > 0 And k < MAX_RETRIES
                AcadTranslater = Process.GetProcessesByName("AcTranslators")
                'Give the translater time to close (0.1 sec)
                System.Threading.Thread.Sleep(100)
                k += 1
            Loop
            RaiseEvent TranslateComplete(True)

            'This code is a workaround for incorrect metric scaling.
            'If units are metric but imported in inches, this code checks if the file used inches then scales it.
            Dim unitVar As Integer = CInt(objWCF.GetVar("INSUNITS"))
            ' INSUNITS 4 is millimetres. Any other value is treated as inches and scaled by 25.4
            ' about the origin, so a 2-unit edge becomes 50.8.
            If unitType = UnitType_e.Metric And unitVar <> 4 Then
                objWCF.AcadSendCommand("SCALE" & vbCr & "all" & vbCr & vbCr & "0,0,0 25.4" & vbCr)
            End If
            'Temporary fix for 2014 vpoint bug.
            If Ver IsNot Nothing AndAlso Ver.Contains("2014") Then
                objWCF.AcadSendCommand("Vpoint" & vbCr & "1,-1,1" & vbCr)
            Else
                objWCF.AcadSendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
            End If
            System.Threading.Thread.Sleep(1000)
            objWCF.AcadSendCommand("SCIMCONNECT" & vbCr)
            System.Threading.Thread.Sleep(2000)

            Try
                ' SendCommands set USERI3 to 1, and this loop waits with no time limit until the
                ' AutoCAD side sets it back to "0". DoEvents keeps messages pumping. An exception
                ' from GetVar ends the wait silently.
                Do While objWCF.GetVar("USERI3") <> "0"
                    System.Threading.Thread.Sleep(1000)
                    System.Windows.Forms.Application.DoEvents()
                Loop

            Catch ex As Exception
                Dim errormsg As String = ex.Message
            End Try

            ' Or evaluates both sides. AutoCAD stays open only when USERS3 holds the keep-running
            ' text and ACIM mode is off.
            If objWCF.GetVar("USERS3") <> "KEEP AUTOCAD RUNNING" Or SCIMConnectACIM = True Then
                AcadTranslater = Process.GetProcessesByName("acad")
                k = 0
                ' A successful Kill does not refresh the array, so the next pass retries the same
                ' process and the failure path fetches a fresh list. Because k counts only
                ' failures, the loop stops when no acad process remains or after six failures.
                Do While AcadTranslater.Length > 0 And k <= 5
                    Try
                        AcadTranslater(0).Kill()
                        acadKilled = True
                    Catch ex As Exception
                        System.Threading.Thread.Sleep(1000)
                        k += 1
                        AcadTranslater = Process.GetProcessesByName("acad")
                    End Try
                Loop
            End If
            RaiseEvent SCIMConnectComplete(True)

        Catch ex As System.Exception
            ' Any exception in the sequence shows this message and returns False, and
            ' SCIMConnectComplete is not raised.
            System.Windows.Forms.MessageBox.Show("Cannot create or attach to AutoCAD object." + ex.ToString())
            RunSCIMinACAD = False ' False indicates that ACAD failed.
            Return RunSCIMinACAD
        End Try
        RunSCIMinACAD = True ' True indicates that ACAD correctly imported and created the Dynamic Model.
        Return RunSCIMinACAD
    End Function
    ''' <summary>
    ''' Every run creates a new communication object, replacing any earlier one.
    ''' </summary>
    Public Sub StartAutoCAD()
        'Start AutoCAD
        objWCF = New clsWCFCommunicationLibrary
    End Sub
    Public Sub HideACAD()
        objWCF.HideACAD()
    End Sub
    Public Sub ShowACAD()
        objWCF.ShowACAD()
    End Sub
    Public Sub SendCommands()
        ' Setting USERI3 to 1 before the run gives the wait loop in RunSCIMinACAD a value to watch
        ' change back to "0".
        objWCF.SetVar("USERI3", CStr(1))
        objWCF.AcadSendCommand("FILEDIA 0 ")    'Allows for the command line interface
        ' Resets USERS4 and USERS3 to "." so that a value left from a previous run cannot keep
        ' AutoCAD running.
        objWCF.AcadSendCommand("SETVAR USERS4 ." & vbCr)
        objWCF.AcadSendCommand("SETVAR USERS3 ." & vbCr)
    End Sub
    ''' <summary>
    ''' The numeric value is sent as the MEASUREMENT argument: 0 for Imperial, 1 for Metric.
    ''' </summary>
    Public Enum UnitType_e
        Imperial = 0
        Metric = 1

    End Enum

End Class
End Namespace
