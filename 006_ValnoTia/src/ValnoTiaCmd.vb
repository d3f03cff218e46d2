' Implements an Inventor command that exports the active part or assembly, hands it to a running
' AutoCAD session and waits for that session to finish its own processing. A button click checks
' the environment and that no run is active. StartCommand then checks that the document is saved,
' and ExecuteCommand runs the stages in order: SaveCopyAsDWG3D with ReadSCIMSettings, the BOM
' export for assemblies, GetPartInfo, the connection file, then RunSCIMinACAD. The stages share
' state through class fields. ActiveDoc decides IsAssembly, DwgName names the drawing that both
' the connection file and the AutoCAD insert use, and ResultFileFolder and ShowResultFolder carry
' AutoCAD's reply back to the end of ExecuteCommand. AutoCAD is driven through the
' ScCImConnectWcfLib library by command strings and system variables, and one integer variable
' serves as the completion handshake.
Option Strict Off
Option Explicit On
Imports Inventor
Imports System.IO
Imports ScCImConnectWcfLib

Partial Friend Class ValnoTiaCmd
    Inherits Command

    Const MODULE_NAME = "ValnoTiaCmd.vb"

    ''' <summary>
    ''' Current document; it is set only through ActiveDoc, so that IsAssembly and AssemblyDocument
    ''' stay in step with it.
    ''' </summary>
    Private m_ActiveDoc As Document

    Private m_AssemblyDocument As AssemblyDocument

    Private m_IsAssembly As Boolean
    Private objDocCollection As Documents

    ''' <summary>
    ''' Full drawing path without an extension. BOMExport builds it, WriteConnectFile appends .dwg
    ''' to it, and RunSCIMinACAD turns it into the insert path.
    ''' </summary>
    Private m_DwgName As String

    ''' <summary>
    ''' A new form is created by each ExecuteCommand run and closed again when that method returns
    ''' normally or after it reports a stage error.
    ''' </summary>
    Private frmProgressBar1 As frmProgressBar

    ''' <summary>
    ''' Folder named by AutoCAD at the end of a run; the empty default means there is no folder to
    ''' open.
    ''' </summary>
    Private m_ResultFileFolder As String = ""
    ''' <summary>
    ''' Set from AutoCAD's USERI4 reply; only True makes ExecuteCommand open ResultFileFolder.
    ''' </summary>
    Private m_ShowResultFolder As Boolean = False

    Private Property DwgName() As String
        Get
            Return m_DwgName
        End Get
        Set(ByVal value As String)
            m_DwgName = value
        End Set
    End Property

    Private Property AssemblyDocument() As AssemblyDocument
        Get
            Return m_AssemblyDocument
        End Get
        Set(ByVal value As AssemblyDocument)
            m_AssemblyDocument = value
        End Set
    End Property

    Private Property IsAssembly() As Boolean
        Get
            Return m_IsAssembly
        End Get
        Set(ByVal value As Boolean)
            m_IsAssembly = value
        End Set
    End Property

    Private Property ActiveDoc() As Document
        Get
            Return m_ActiveDoc
        End Get
        Set(ByVal value As Document)
            m_ActiveDoc = value
            ' Assigning an assembly also caches it in AssemblyDocument. Any other type only clears
            ' IsAssembly, so AssemblyDocument keeps whatever assembly was stored before. The value
            ' must not be Nothing, because DocumentType is read on it.
            If (m_ActiveDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject) Then
                AssemblyDocument = m_ActiveDoc
                IsAssembly = True
            Else
                IsAssembly = False
            End If
        End Set
    End Property

    Private Property ResultFileFolder() As String
        Get
            Return m_ResultFileFolder
        End Get
        Set(ByVal value As String)
            m_ResultFileFolder = value
        End Set
    End Property

    Private Property ShowResultFolder() As Boolean
        Get
            Return m_ShowResultFolder
        End Get
        Set(ByVal value As Boolean)
            m_ShowResultFolder = value
        End Set
    End Property

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)

        Dim objEnv As Inventor.Environment

        objEnv = m_application.UserInterfaceManager.ActiveEnvironment

        ' The active environment's internal name is compared case-insensitively with the assembly,
        ' part and sheet-metal environments. Any other environment stops here with a message,
        ' before any field is touched.
        If LCase(objEnv.InternalName) <> LCase("AMxAssemblyEnvironment") And LCase(objEnv.InternalName) <> LCase("PMxPartEnvironment") And LCase(objEnv.InternalName) <> LCase("MBxSheetMetalEnvironment") Then
            MessageBox.Show("This command applies only to Assembly or Part Environments", "Solid-CIM 3D Error")
            Exit Sub
        End If

        ' A click while a run is still in progress is ignored, so two runs never share the
        ' same fields and progress form.
        If m_commandIsRunning Then
            Exit Sub
        End If

        StartCommand()

    End Sub

    ''' <summary>
    ''' Runs one whole command cycle synchronously: base start, selection subscription, interaction,
    ''' the saved-file check and the work. Interaction is then disabled and the command stopped, so
    ''' each click ends in a stopped command whether or not any work ran.
    ''' </summary>
    Public Overrides Sub StartCommand()

        MyBase.StartCommand()

        '------------------
        ' Subscribe to any events your command requires.

        Me.SubscribeToEvent(Interaction.InteractionTypeEnum.kSelection)


        '----------------------------------------------------------------
        ' Enable interaction events (selection, preselection, position).

        Me.EnableInteraction()

        '-------------------------------------------------------------

        ActiveDoc = objInvApp.ActiveDocument

        ' An unsaved document has an empty FullFileName. BOMExport derives the DWG and BOM names
        ' from that path, so the run is refused.
        If ActiveDoc.FullFileName = "" Then
            MsgBox("This file has not been saved." & Chr(13) & Chr(10) & "Solid-CIM 3D Connect disabled." & Chr(13) & Chr(10) & "Save this file and try again.", vbOKOnly + vbExclamation, "Solid-CIM 3D Error")
        Else
            Me.ExecuteCommand()
        End If

        DisableInteraction()
        Me.StopCommand()

    End Sub


    ''' <summary>
    ''' Runs the stages in a fixed order, each in its own Try. A failure reports the stage, closes
    ''' the progress form and returns, so later stages never run on an earlier stage's incomplete
    ''' output. SCIMConnectACIM is passed through unchanged to RunSCIMinACAD.
    ''' </summary>
    Public Overrides Sub ExecuteCommand(Optional ByVal SCIMConnectACIM As Boolean = False)

        ' The version check runs before the progress form exists, so its early exit has nothing to
        ' close.
        If CheckSoftwareVersion() = False Then
            MsgBox("Solid-CIM 3D is not compatible with this version of Autodesk Inventor. Please contact BRAVINOR at 555-0100 for more assistance.", vbOKOnly + vbExclamation, "Solid-CIM 3D Incompatible Version")
            Exit Sub
        End If

        frmProgressBar1 = New frmProgressBar()

        Dim invalidFileNameChars As Char() = System.IO.Path.GetInvalidFileNameChars()

        ' ActiveDoc is read again here, which refreshes IsAssembly for the BOM stage and for
        ' RunSCIMinACAD.
        ActiveDoc = objInvApp.ActiveDocument

        objDocCollection = objInvApp.Documents

        ' The form is shown modelessly. Each update refreshes the label and the bar, then pumps
        ' Inventor's events so the form repaints during the long synchronous stages.
        frmProgressBar1.Show()

        frmProgressBar1.lblProgress.Text = "Developing the drawing information..."
        frmProgressBar1.Refresh()
        frmProgressBar1.PrgrsBar.Value = 40
        frmProgressBar1.PrgrsBar.Refresh()
        objInvApp.UserInterfaceManager.DoEvents()

        frmProgressBar1.lblProgress.Text = "Developing the drawing information..."
        frmProgressBar1.Refresh()
        frmProgressBar1.PrgrsBar.Value = 40
        frmProgressBar1.PrgrsBar.Refresh()
        objInvApp.UserInterfaceManager.DoEvents()

        Try

            ' This stage has to succeed before anything else runs; if it fails, the run ends.
            SaveCopyAsDWG3D()

            ReadSCIMSettings()

        Catch ex As Exception
            MessageBox.Show("Developing AutoCAD Drawing: " & ex.ToString)
            frmProgressBar1.Close()
            Exit Sub
        End Try

        Try

            ' Only assemblies have a BOM, so parts skip this stage.
            If IsAssembly Then

                frmProgressBar1.lblProgress.Text = "Exporting the Bill of Materials..."
                frmProgressBar1.Refresh()
                frmProgressBar1.PrgrsBar.Value = 60
                frmProgressBar1.PrgrsBar.Refresh()
                objInvApp.UserInterfaceManager.DoEvents()

                BOMExport()

            End If
        Catch ex As Exception

            MessageBox.Show("Exporting the Bill of Materials: " & ex.ToString)
            frmProgressBar1.Close()
            Exit Sub

        End Try

        Try

            frmProgressBar1.lblProgress.Text = "Examining the Parts..."
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 70
            frmProgressBar1.PrgrsBar.Refresh()
            objInvApp.UserInterfaceManager.DoEvents()

            GetPartInfo(False)

        Catch ex As Exception

            MessageBox.Show("Examining Part/Assembly: " & ex.ToString)
            frmProgressBar1.Close()
            Exit Sub

        End Try

        Try

            frmProgressBar1.lblProgress.Text = "Developing Solid-CIM 3D Connect information..."
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 75
            frmProgressBar1.PrgrsBar.Refresh()
            objInvApp.UserInterfaceManager.DoEvents()

            ' The connection file is written only when at least one part was collected; with an
            ' empty PartInfo no file is created here.
            If PartInfo.Count > 0 Then

                WriteConnectFile()

            End If

        Catch ex As Exception

            MessageBox.Show("Writing Part Names: " & ex.ToString)
            frmProgressBar1.Close()
            Exit Sub

        End Try

        frmProgressBar1.lblProgress.Text = "Defining Features..."
        frmProgressBar1.Refresh()
        frmProgressBar1.PrgrsBar.Value = 80
        frmProgressBar1.PrgrsBar.Refresh()
        objInvApp.UserInterfaceManager.DoEvents()

        ' A running AutoCAD is found by the process name acad. The user either lets it be stopped
        ' or cancels the rest of the run.
        Dim processes() As Process = Process.GetProcessesByName("acad")

        If processes.Length > 0 Then

            Select Case MsgBox("An instance of AutoCAD is currenty running" & System.Environment.NewLine & _
                               "Do you want Solid-Cim to shut this down?", vbYesNo, "Instance of AutoCAD Detected")

                Case vbYes

                    Try

                        ' Only the first matching process is stopped. A failure to stop it is
                        ' ignored, and the run continues either way.
                        processes(0).Kill()

                    Catch ex As Exception

                    End Try

                Case vbNo

                    ' Cancelling closes and disposes the progress form; files written by the
                    ' earlier stages stay where they are.
                    frmProgressBar1.Close()
                    frmProgressBar1.Dispose()

                    Exit Sub

            End Select

        End If

        Try

            ' RunSCIMinACAD reports its own stage errors and keeps going, so this handler sees
            ' only exceptions raised outside its guarded stages.
            RunSCIMinACAD(SCIMConnectACIM)

        Catch ex As Exception

            MessageBox.Show("Defining Features: " & ex.ToString)
            frmProgressBar1.Close()
            frmProgressBar1.Dispose()
            Exit Sub

        End Try

        frmProgressBar1.lblProgress.Text = "Finished all processes."
        frmProgressBar1.Refresh()

        frmProgressBar1.PrgrsBar.Value = 100

        frmProgressBar1.PrgrsBar.Refresh()
        objInvApp.UserInterfaceManager.DoEvents()

        frmProgressBar1.Close()
        frmProgressBar1.Dispose()

        ' The folder is opened only after the progress form is gone. AutoCAD's reply must have
        ' asked for it and named a folder that exists. Process.Start on a directory opens it in
        ' the shell's file browser, and any error there is ignored.
        If ShowResultFolder = True Then

            Try

                If ResultFileFolder <> "" Then

                    If My.Computer.FileSystem.DirectoryExists(ResultFileFolder) Then

                        System.Diagnostics.Process.Start(ResultFileFolder)

                    End If

                End If

            Catch ex As Exception

            End Try

        End If

    End Sub

    Public Overrides Sub StopCommand()

        ' Call the base class
        MyBase.StopCommand()

        ' Do anything that your command requires wehn stopping.
    End Sub

    ' This method is called when a command is resuming. For example, if the end-user used the command Undo, 
    ' which generated a back-up document, then invokes Redo. Maybe some events were suspended during the Undo
    ' steps so the events can be reinstated as the command executes.
    Public Overrides Sub EnableInteraction()

        ' Call the base class
        MyBase.EnableInteraction()

        ' Re-enable any events that were suspended as
        ' a result of calling 'DisableInteraction'

    End Sub

    ' This method is called when a command is suspending. For example, if an end-user used the command Undo,
    ' which generated a back-up document.  Inventor splits the document, executes the requredo, which executes
    ' the command, the command adds a back-up document, internally documents are swapped so that the original 
    ' become the back-up and the model becomes the required state, only the 'model' document is accessible at the 
    ' user interface level and the back-up isn't. it is reported to the command by calling 'DisableInteraction'.  
    '
    ' stop/restart  sucks, command developers have to consider this and carefully decide what is 
    ' necessary to stop when it is called and restart when it is resuming (mostly events, I think).  In the 
    ' future all of this will be handled by a transient object manager and will be transparent.

    ' This is a good place to suspend events as any user interaction will be ineffective and possibly causes errors
    ' if processed during suspend.

    Public Overrides Sub DisableInteraction()

        ' Call the base class
        MyBase.DisableInteraction()

        ' Clears any prompt this command left on Inventor's status bar.
        m_interactionEvents.StatusBarText = String.Empty

        ' Disable any interaction events that may cause trouble as a result
        ' of calling 'SuspendCommand'

    End Sub

    ''' <summary>
    ''' Shows diagnostic messages only while the shared settings have DebugMode on; otherwise the
    ''' call does nothing.
    ''' </summary>
    Private Sub dMsgBox(ByVal psMsg As String)

        If objCommonSettings.DebugMode = True Then
            MsgBox(psMsg)
        End If

    End Sub

    ''' <summary>
    ''' Decides from the installed application key which Inventor major versions are accepted. Each
    ''' known key value has its own highest major version (28, 27 or 26), and an unknown or missing
    ''' key fails the check. Example: Inventor major version 27 passes with the first two key values
    ''' and fails with the third.
    ''' </summary>
    Private Function CheckSoftwareVersion() As Boolean

        Dim sGUID As String
        Dim sMajorVersion As String

        sGUID = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ApplicationGUID", ""))
        ' In Visual Basic, comparing a String to Nothing is also True for an empty string.
        ' GetValue returns the empty default when the value is absent under an existing key, so in
        ' that case the machine-wide key is read as well.
        If sGUID = Nothing Then
            sGUID = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ApplicationGUID", ""))
        End If

        ' Major is held here as text; CInt converts it back to a number for each comparison.
        sMajorVersion = objInvApp.SoftwareVersion.Major()

        Select Case sGUID

            Case "b4671b0f-98b6-4c37-a5d8-ad3477620fc0"

                If CInt(sMajorVersion) <= 28 Then
                    CheckSoftwareVersion = True
                Else
                    CheckSoftwareVersion = False
                End If

            Case "f51c1aa6-7fa8-4086-809f-8c11ff1cebd7"

                If CInt(sMajorVersion) <= 27 Then
                    CheckSoftwareVersion = True
                Else
                    CheckSoftwareVersion = False
                End If

            Case "7fa7d640-3c86-4bd8-8d4d-0b11a563f4d0"

                If CInt(sMajorVersion) <= 26 Then
                    CheckSoftwareVersion = True
                Else
                    CheckSoftwareVersion = False
                End If

            Case Else

                CheckSoftwareVersion = False

        End Select

    End Function


    ''' <summary>
    ''' Exports the parts-only BOM of the active assembly to an Excel file beside the drawing name,
    ''' and sets DwgName, which later stages rely on. Any exception is swallowed, including the one
    ''' raised for a file name with no dot, and DwgName then keeps its previous value.
    ''' </summary>
    Private Sub BOMExport()

        Try

            Dim objBOM As Inventor.BOM
            Dim objBOMView As Inventor.BOMView
            Dim objExcelApp As Object
            Dim sFileNameOnly As String
            Dim sDir As String
            Dim iDotIndex As Integer

            objBOM = CType(objInvApp.ActiveDocument, AssemblyDocument).ComponentDefinition.BOM
            ' The parts-only view is enabled first, so that the Parts Only view can be found by
            ' the lookup below.
            objBOM.StructuredViewFirstLevelOnly = False
            objBOM.PartsOnlyViewEnabled = True

            objBOMView = objBOM.BOMViews.Item("Parts Only")

            sFileNameOnly = ActiveDoc.FullFileName
            sDir = "c:\zalrelio_work"

            sFileNameOnly = System.IO.Path.GetFileName(sFileNameOnly)

            ' The extension and trailing spaces are stripped from the name. "Frame A .iam" gives
            ' DwgName "c:\zalrelio_work\Frame A" and the BOM file "c:\zalrelio_work\Frame A_BOM.xls".
            iDotIndex = sFileNameOnly.LastIndexOf(".")
            sFileNameOnly = sFileNameOnly.Substring(0, iDotIndex)
            sFileNameOnly = sFileNameOnly.TrimEnd(" "c)

            DwgName = sDir & "\" & sFileNameOnly

            sFileNameOnly = sDir & "\" & sFileNameOnly & "_BOM.xls"

            ' An old export is deleted before the Excel check. When Excel is not registered, the
            ' old file is therefore gone and no new one is written.
            If My.Computer.FileSystem.FileExists(sFileNameOnly) Then
                My.Computer.FileSystem.DeleteFile(sFileNameOnly)
            End If

            If ExcelRegistered() Then

                objBOMView.Export(sFileNameOnly, FileFormatEnum.kMicrosoftExcelFormat)

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Drives AutoCAD through a fixed sequence of stages, each in its own Try that names its stage
    ''' number in the error message. Unlike ExecuteCommand, an error here is reported and the next
    ''' stage still runs. It inserts the drawing, sets the units, orients the model, starts
    ''' SCIMCONNECT, waits for the USERI3 flag to clear, then reads the reply variables and decides
    ''' whether AutoCAD is stopped.
    ''' </summary>
    Private Sub RunSCIMinACAD(Optional ByVal SCIMConnectACIM As Boolean = False)

        Dim sModuleName As String
        Dim sErrorMsg As String
        Dim sDwgName As String
        Dim iUnitType As UnitsTypeEnum
        Dim SetMeasurement As String
        Dim FrontDirUnit As UnitVector
        Dim ACADLayoutCmd As String

        sModuleName = System.Reflection.MethodBase.GetCurrentMethod.Name

        '   *****************************************************************************
        '   * Sets up communication with AutoCAD                                        *
        '   *****************************************************************************

        dMsgBox("Before objwcfcom creation")

        Dim objwcfcom As New ScCImConnectWcfLib.clsWCFCommunicationLibrary

        dMsgBox("After objwcfcom creation")

        Dim sErrorStep As String = ""

        ' The counter is a String used in arithmetic. With Option Strict Off it is converted each
        ' time, so the messages show stages 1, 2, 3 and so on.
        sErrorStep = 1

        Dim SCIMCmd As String

        Try

            objInvApp.UserInterfaceManager.DoEvents()

            ' Backslashes become forward slashes and the extension is added, so C:\a\Frame A
            ' becomes C:/a/Frame A.dwg.
            sDwgName = DwgName.Replace("\", "/")

            sDwgName = sDwgName + ".dwg"

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try
            ' Insert .dwg file
            dMsgBox("About to send first command")
            ' FILEDIA 0 makes AutoCAD take file names from the command line instead of dialogs,
            ' which the -insert string depends on. In that string each vbCr acts as Enter, the
            ' asterisk inserts the drawing exploded, 0,0,0 is the insertion point, and the
            ' trailing Enters accept the defaults for the remaining prompts.
            objwcfcom.AcadSendCommand("FILEDIA 0 ")
            dMsgBox("first command sent")
            dMsgBox("Sending: -insert" & vbCr & "*" & sDwgName & vbCr & "0,0,0" & vbCr & vbCr & vbCr)
            objwcfcom.AcadSendCommand("-insert" & vbCr & "*" & sDwgName & vbCr & "0,0,0" & vbCr & vbCr & vbCr)
            dMsgBox("Sent")

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try

            Dim objUnitsOfMeasure As Inventor.UnitsOfMeasure
            Dim sLengthType As String

            ' Inch and foot documents get MEASUREMENT 0; every other length unit gets MEASUREMENT
            ' 1.
            objUnitsOfMeasure = ActiveDoc.UnitsOfMeasure

            iUnitType = objUnitsOfMeasure.LengthUnits

            sLengthType = objUnitsOfMeasure.GetStringFromType(iUnitType)

            If sLengthType.ToUpper = "INCH" Or sLengthType.ToUpper = "FOOT" Then
                SetMeasurement = "MEASUREMENT 0 "

                ' The extra Y and Enter are sent only when AutoCAD's current MEASUREMENT is the
                ' opposite of the target, answering an additional -dwgunits prompt in that case.
                If objwcfcom.GetVar("MEASUREMENT") = "1" Then
                    objwcfcom.AcadSendCommand("-dwgunits" & vbCr & "1" & vbCr & vbCr & vbCr & vbCr & "N" & vbCr & "Y" & vbCr & vbCr)
                Else
                    objwcfcom.AcadSendCommand("-dwgunits" & vbCr & "1" & vbCr & vbCr & vbCr & vbCr & "N" & vbCr)
                End If

            Else

                SetMeasurement = "MEASUREMENT 1 "

                ' Below Inventor major version 21 the drawing units are left as they are, and only
                ' MEASUREMENT is set.
                If objInvApp.SoftwareVersion.Major >= 21 Then

                    If objwcfcom.GetVar("MEASUREMENT") = "0" Then
                        objwcfcom.AcadSendCommand("-dwgunits" & vbCr & "3" & vbCr & vbCr & vbCr & vbCr & "N" & vbCr & "Y" & vbCr & vbCr)
                    Else
                        objwcfcom.AcadSendCommand("-dwgunits" & vbCr & "3" & vbCr & vbCr & vbCr & vbCr & "N" & vbCr)
                    End If

                End If

            End If

            ' MEASUREMENT is sent last, whichever branch ran.
            objwcfcom.AcadSendCommand(SetMeasurement)

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try

            If IsAssembly = True Then

                ' The cast follows IsAssembly, which the ActiveDoc setter keeps in step; both
                ' document types expose the same ground plane front direction.
                With CType(ActiveDoc, AssemblyDocument)

                    FrontDirUnit = .DisplaySettings.GroundPlaneSettings.FrontDirection

                End With

            Else

                With CType(ActiveDoc, PartDocument)

                    FrontDirUnit = .DisplaySettings.GroundPlaneSettings.FrontDirection

                End With

            End If

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try

            ' A front direction with no Y component (within 0.0001 of zero) makes the whole
            ' drawing rotate 90 degrees about the X axis through the origin. If the previous stage
            ' failed, FrontDirUnit is Nothing, and this stage reports its own error.
            If Math.Abs(FrontDirUnit.Y) < 0.0001 Then

                ' Each vbCr answers one Rotate3D prompt in turn: all objects, an empty Enter to
                ' end the selection, the X axis, a point on that axis and the angle.
                ACADLayoutCmd = "Rotate3D" & vbCr & _
                                "all" & vbCr & _
                                vbCr & _
                                "Xaxis" & vbCr & _
                                "0,0,0" & vbCr & _
                                "90" & vbCr

                objwcfcom.AcadSendCommand(ACADLayoutCmd)

            End If

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try

            objwcfcom.Vpoint()

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Try

            ' The form is reached through the field, so this stage needs ExecuteCommand to have
            ' created it.
            frmProgressBar1.lblProgress.Text = "Defining Features..."
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 80
            frmProgressBar1.PrgrsBar.Refresh()
            objInvApp.UserInterfaceManager.DoEvents()

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        sErrorStep = sErrorStep + 1

        Dim ErrorExists As Boolean
        Dim KeepRunningReply As String
        Dim ShowResultFolderValue As Integer

        Try

            ResultFileFolder = ""
            ' USERI3 is the completion flag: it is set to 1 here, and the wait below ends when
            ' AutoCAD sets it back to 0. USERI4 starts at 0, so no folder is opened unless AutoCAD
            ' changes it.
            objwcfcom.SetVar("USERI3", CStr(1))
            objwcfcom.SetVar("USERI4", CStr(0))

            ' USERS2 carries the mode. ACIM is sent when SCIMConnectACIM is True; otherwise only
            ' Enter is sent at its prompt.
            If SCIMConnectACIM = True Then

                objwcfcom.AcadSendCommand("USERS2" & vbCr & "ACIM" & vbCr)

            Else

                objwcfcom.AcadSendCommand("USERS2" & vbCr & vbCr)

            End If


            ' The reply variables are emptied before SCIMCONNECT starts, so what is read after the
            ' wait comes from this run.
            objwcfcom.SetVar("USERS3", "")
            objwcfcom.SetVar("USERS4", "")
            objwcfcom.AcadSendCommand("SCIMCONNECT" & vbCr)

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        ' The fixed three-second pause gives SCIMCONNECT time to start before USERI3 is polled.
        System.Threading.Thread.Sleep(3000)

        sErrorStep = sErrorStep + 1

        Try

            ' Polls the flag once a second and pumps Windows messages between checks so the forms
            ' keep repainting. There is no time limit: the wait lasts as long as USERI3 stays
            ' nonzero, and an error while reading it ends the wait.
            Do While (CDbl(objwcfcom.GetVar("USERI3")) <> 0)

                System.Threading.Thread.Sleep(1000)
                System.Windows.Forms.Application.DoEvents()

            Loop

        Catch ex As Exception

            sErrorMsg = ex.Message
            MsgBox(sModuleName & " at stage " & sErrorStep & " in ValnoTiaCmd.vb has thrown an exception. The error data is displayed below. " & vbNewLine & sErrorMsg)

        End Try

        ' These reads are outside any Try. A GetVar failure, or a USERI4 value that is not
        ' numeric, therefore goes up to ExecuteCommand's handler.
        KeepRunningReply = objwcfcom.GetVar("USERS3")
        ShowResultFolderValue = CInt(objwcfcom.GetVar("USERI4"))
        ResultFileFolder = objwcfcom.GetVar("USERS4")

        ' Only 0 and 1 change ShowResultFolder; any other value keeps the previous setting.
        If ShowResultFolderValue = 0 Then

            ShowResultFolder = False

        ElseIf ShowResultFolderValue = 1 Then

            ShowResultFolder = True

        End If

        ' AutoCAD is stopped unless its reply is exactly KEEP AUTOCAD RUNNING, and it is always
        ' stopped in ACIM mode. Only the first acad process is stopped, and errors while stopping
        ' it are ignored.
        If KeepRunningReply <> "KEEP AUTOCAD RUNNING" Or SCIMConnectACIM = True Then

            Dim processes() As Process = Process.GetProcessesByName("acad")

            Try

                If processes.Length > 0 Then

                    processes(0).Kill()

                End If

            Catch ex As Exception

            End Try

            ' The label shows the current USERI3 value and the reply text.
            frmProgressBar1.lblProgress.Text = "Waiting for AutoCAD to close..." & objwcfcom.GetVar("USERI3") & " " & KeepRunningReply
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 100
            frmProgressBar1.PrgrsBar.Refresh()
            objInvApp.UserInterfaceManager.DoEvents()

        End If

    End Sub

    ''' <summary>
    ''' Writes a header line, the drawing path and a time stamp, then twelve lines for each part in
    ''' PartInfo order: name, stock, grain direction, material and eight labels. Two parts therefore
    ''' give 3 + 24 = 27 lines.
    ''' </summary>
    Private Sub WriteConnectFile()

        Dim PartParamFile As StreamWriter
        Dim sTmpFileName As String
        Dim sDWGName As String
        Dim sFileNameNoExt As String
        Dim sTimeStamp As String
        Dim tmpPart As PartData
        Dim sPrtName As String
        Dim sStock As String
        Dim dGrainDirection As Double
        Dim sMaterial As String

        sStock = ""

        If Not System.IO.Directory.Exists("C:\zalrelio_work") Then
            System.IO.Directory.CreateDirectory("C:\zalrelio_work")
        End If

        sDWGName = DwgName & ".dwg"

        sTmpFileName = "C:\zalrelio_work\temp.iscc"

        ' Any earlier temp file is removed, so each run starts from an empty file.
        If My.Computer.FileSystem.FileExists(sTmpFileName) Then

            My.Computer.FileSystem.DeleteFile(sTmpFileName)

        End If

        PartParamFile = New StreamWriter(sTmpFileName)

        ' Using disposes the writer at the end, which flushes and closes the file even when
        ' writing a part throws.
        Using PartParamFile

            PartParamFile.WriteLine("Inventor-Solid-CIM 3D Connection file")
            PartParamFile.WriteLine(sDWGName)
            ' The fields are joined without zero padding, so the stamp's length varies with the
            ' date and time.
            sTimeStamp = CStr(Date.Now.Year) & CStr(Date.Now.Month) & CStr(Date.Now.Day) & CStr(Date.Now.Hour) & CStr(Date.Now.Minute)
            PartParamFile.WriteLine(sTimeStamp)

            For Each tmpPart In PartInfo
                With tmpPart
                    sPrtName = .PartName
                    sStock = .Stock
                    dGrainDirection = .GrainDirection
                    sMaterial = .Material
                    PartParamFile.WriteLine(sPrtName)
                    PartParamFile.WriteLine(sStock)
                    ' CStr formats the grain direction with the current culture's decimal
                    ' separator.
                    PartParamFile.WriteLine(CStr(dGrainDirection))
                    PartParamFile.WriteLine(sMaterial)
                    ' Label is read at indexes 0 to 7, so every part must have labels at all eight
                    ' of those indexes.
                    For iLabel As Integer = 0 To 7
                        PartParamFile.WriteLine(.Label(iLabel))
                    Next
                End With
            Next tmpPart

        End Using

    End Sub

End Class
