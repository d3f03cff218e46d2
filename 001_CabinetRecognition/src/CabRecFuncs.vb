Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports drareDex
Imports scWebUpdater
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Reflection
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.BoundaryRepresentation

Public Class CabRecFuncs
    Private Const MODULE_NAME As String = "CabRecFuncs"
    Private orgStyId As ObjectId = New ObjectId

    Public Structure LayerNameAndColorStruc
        Public SCIM_LayerName As String
        Public USER_LayerName As String
        Public USER_ColorIndex As Integer
        Public R As Byte
        Public G As Byte
        Public B As Byte
    End Structure

    Public Structure ZalvovexDrillHoleColors
        Public Diameter As Double
        Public ColorIndex As Integer
        Public Tolerance As Double
    End Structure
    Public Structure ZalvovexBevelColors
        Public Angle As Double
        Public ColorIndex As Integer
        Public LayerOverride As String
        Public Tolerance As Double
    End Structure
    Private WithEvents SCIMHost As SolidCIMHost

    Dim rcLock As New rcNetLock.clsNetLock
    Dim SentLoc As New rcSecMonLib.clsSentLib
    Dim NetworkLock As New rcNetLock.clsNetLock
    Dim bLockFoundPrior As Boolean = True

    Dim rcLock_s As New rcNetLock.clsNetLock
    Dim SentLoc_s As New scSecMonLibSCIM.clsSentLib
    Dim NetworkLock_s As New scnetlockSCIM.clsNetLock
    Public Property LockAcquired As Boolean = False
    Private Property LockReturnStatus As Long
    Dim MSGBOX_CAPTION As String = "Router-CIM Automation Cab Rec"

    Dim DB As Database
    Dim DWG As Document
    Dim ED As Editor
    Dim Trans As Transaction
    Dim BT As BlockTable
    Dim BTR As BlockTableRecord
    Dim PSR As PromptSelectionResult
    Dim PSO As PromptSelectionOptions
    Dim LT As LayerTable
    Dim PER As PromptEntityResult
    Dim PEO As PromptEntityOptions
    Dim PStrO As PromptStringOptions

    Dim CabRecognition As New CabRec
    Dim CabAsmbly As CabAssembly = Nothing
    Private Property AutoUpdateCheck As Boolean = False
    Private _LayerNamesAndColorsCol As Collection
    Private _HoleLayer As Integer = 1
    Private Property IsDupsHidden As Boolean = False
    Private Property CmdOptions As String
    Private Property MatOptions As String
    Public Property IsTableShowing As Boolean = False
    Public Property PreviousView As ViewTableRecord
    Public Property CurrentTable As Table
    Public Property FeaturesOn As Boolean = False
    Public Property HatchesOn As Boolean = True
    Public Property FeatureLayerNames As New Collection
    Private _IsInScimConnect As Boolean = False
    Private Property ScimConnectDwgName As String
    Public Property PICKADD As Integer
    Public Property PICKSTYLE As Integer
    Public Property QPMODE As Integer
    Public Property IsExportingPDF As Boolean = False
    Private Property ScimPDFCmd As String = ""
    Private _ExportDone As Boolean = False
    Private _SolidWorksSinglePart As Boolean = False
    Public Property ACIMSCIMPath As String
    Private WithEvents tmQuitTimer As New System.Windows.Forms.Timer

    Public Property SolidWorksSinglePart As Object
        Get
            Return _SolidWorksSinglePart
        End Get
        Set(ByVal value As Object)
            _SolidWorksSinglePart = value
        End Set
    End Property

    Public Property IsInScimConnect As Object
        Get
            Return _IsInScimConnect
        End Get
        Set(ByVal value As Object)
            _IsInScimConnect = value
        End Set
    End Property

    Private Property exportdone As Boolean
        Get
            Return _ExportDone
        End Get
        Set(ByVal value As Boolean)
            _ExportDone = value
        End Set
    End Property

    ''' <summary>
    ''' Lisp entry that reports the lock state as an atom. It answers nil when a lock was found, or
    ''' when IsAutoCIMRunning finds its process on the non-standalone path. It answers T when no
    ''' lock was found or the check threw. The standalone build checks only its own lock.
    ''' </summary>
    <LispFunction("s_CheckLocks")> Public Function s_CheckLocks(ByVal MyLispArgs As ResultBuffer) As ResultBuffer
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim rbResult As ResultBuffer
        Dim tm As Autodesk.AutoCAD.DatabaseServices.TransactionManager
        Dim tr As Transaction

        Try
            tm = Application.DocumentManager.MdiActiveDocument.TransactionManager
            tr = tm.StartTransaction()
            If objCommonSettings.StandAloneVersion Then
                If DoesSCIMLockExist() Then
                    rbResult = New ResultBuffer(New TypedValue(LispDataType.Nil))
                Else
                    rbResult = New ResultBuffer(New TypedValue(LispDataType.T_atom))
                    bLockFoundPrior = False
                End If
            ElseIf IsAutoCIMRunning() Then
                rbResult = New ResultBuffer(New TypedValue(LispDataType.Nil))
            ElseIf DoesZALRELIOLockExist() Then
                rbResult = New ResultBuffer(New TypedValue(LispDataType.Nil))
            Else
                rbResult = New ResultBuffer(New TypedValue(LispDataType.T_atom))
                bLockFoundPrior = False
            End If
            tr.Commit()
            tr.Dispose()
            tm.Dispose()
        Catch ex As System.Exception
            MsgBox("CheckLocks Failed with the following error: " & ex.Message, MsgBoxStyle.OkOnly)
            rbResult = New ResultBuffer(New TypedValue(LispDataType.T_atom))
        End Try

        LogExit(PROCNAME)
        Return rbResult
    End Function

    ''' <summary>
    ''' Scans every running process for an exact, case-sensitive name match. The loop does not stop
    ''' at the first hit, so it always makes one full pass over all processes.
    ''' </summary>
    Private Function IsAutoCIMRunning() As Boolean
        Dim bRunning As Boolean = False
        Dim objProcess As New Process
        For Each runningProc As Process In Process.GetProcesses()
            If runningProc.ProcessName = "Auto-CIM_HMI" Then
                bRunning = True
            End If
        Next
        Return bRunning
    End Function

    ''' <summary>
    ''' Finds and validates a hardware lock through the first pair of lock libraries. The location
    ''' code picks the path: 0 calls GetLock and 1 calls LocateZALRELIOLock. On either path the
    ''' returned serial must then pass ReadAuthFile. Codes 3 and 4, and any other code, show a
    ''' message and return False.
    ''' </summary>
    Private Function DoesZALRELIOLockExist() As Boolean
        Dim bLockExists As Boolean
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim sError As String = ""
        Dim LockLocation As Long = SentLoc.DetermineLockLocation()
        Dim sSerial As String = ""

        Try
            bLockExists = True
            Select Case LockLocation
                Case 0
                    Dim LockStatus As rcSecMonLib.clsSentLib.LockReturnStatus
                    Dim svc As System.ServiceProcess.ServiceController
                    ' Stops the named protection service before querying, when the service reports
                    ' that it can be stopped. Any failure here, including a missing service, is
                    ' ignored so that GetLock still runs.
                    Try
                        svc = New System.ServiceProcess.ServiceController("SentinelProtectionServer")
                        If svc.CanStop Then
                            svc.Stop()
                        End If
                    Catch ex As System.Exception
                    End Try

                    LockStatus = SentLoc.GetLock(sError)
                    LockReturnStatus = LockStatus.Result
                    ' Result 0 carries a serial to authorize. Result 3 returns False without a
                    ' message, unlike the same case in DoesSCIMLockExist.
                    Select Case LockReturnStatus
                        Case 0
                            sSerial = LockStatus.Serial
                            If Not ReadAuthFile(sSerial) Then
                                MsgBox("The Solid-CIM license needs to be activated to run with your hardware lock. Please call or email CIM-Tech technical support at 555-010-0100 or support@vendor.example to receive the activation code." & vbCrLf & "Reference lock serial # " & sSerial, MsgBoxStyle.Information, "Solid-CIM 3D")
                                bLockExists = False
                                Return bLockExists
                            End If
                        Case 3
                            bLockExists = False
                        Case Else
                            bLockExists = False
                            MsgBox("Error Encountered", MsgBoxStyle.Critical, "Solid-CIM 3D")
                    End Select
                Case 1
                    ' The preset ErrorStatus and Success values are replaced by the status
                    ' LocateZALRELIOLock returns.
                    Dim NetStatus As New rcNetLock.clsNetLock.LockRequestStatus
                    NetStatus.ErrorStatus = 0
                    NetStatus.Success = True
                    NetStatus = NetworkLock.LocateZALRELIOLock()
                    ' A usable lock needs both a zero ErrorStatus and Success. ErrorStatus 10
                    ' returns False quietly; any other error also shows a message.
                    If NetStatus.ErrorStatus = 0 And NetStatus.Success Then
                        sSerial = NetStatus.hLockSerial
                        If Not ReadAuthFile(sSerial) Then
                            MsgBox("The Solid-CIM license needs to be activated to run with your hardware lock. Please call or email CIM-Tech technical support at 555-010-0100 or support@vendor.example to receive the activation code." & vbCrLf & "Reference lock serial # " & sSerial, MsgBoxStyle.Information, "Solid-CIM 3D")
                            bLockExists = False
                            Return bLockExists
                        End If
                    ElseIf NetStatus.ErrorStatus = 10 Then
                        bLockExists = False
                    Else
                        bLockExists = False
                        MsgBox("A Router-CIM Automation Hardware Lock is not available.", MsgBoxStyle.Information, "Solid-CIM 3D")
                    End If
                Case 3
                    bLockExists = False
                    MsgBox("A Router-CIM Hardware Lock was not found on this computer.", MsgBoxStyle.Information, "Solid-CIM 3D")
                Case 4
                    bLockExists = False
                    MsgBox("The Router-CIM Hardware Lock location was not selected.", MsgBoxStyle.Information, "Solid-CIM 3D")
                Case Else
                    bLockExists = False
                    MsgBox("Error encountered: " & sError, MsgBoxStyle.Information, "Solid-CIM 3D")
            End Select
        Catch ex As System.Exception
            MsgBox("Attempt to get a hardware lock handle failed with an unanticipated error. The reported error is: " & ex.Message, MsgBoxStyle.Information, "Solid-CIM 3D")
        End Try

        LogExit(PROCNAME)
        Return bLockExists
    End Function

    ''' <summary>
    ''' Same lock flow as DoesZALRELIOLockExist, but through the standalone libraries SentLoc_s and
    ''' NetworkLock_s. Every failing branch here shows a message, and the network branches include
    ''' the error code in the text.
    ''' </summary>
    Private Function DoesSCIMLockExist() As Boolean
        Dim bLockExists As Boolean
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim sError As String = ""
        Dim LockLocation As Long = SentLoc_s.DetermineLockLocation()
        Dim sSerial As String = ""

        Try
            bLockExists = True
            Select Case LockLocation
                Case 0
                    Dim LockStatus As scSecMonLibSCIM.clsSentLib.LockReturnStatus
                    Dim svc As System.ServiceProcess.ServiceController
                    Try
                        svc = New System.ServiceProcess.ServiceController("SentinelProtectionServer")
                        If svc.CanStop Then
                            svc.Stop()
                        End If
                    Catch ex As System.Exception
                    End Try

                    LockStatus = SentLoc_s.GetLock(sError)
                    LockReturnStatus = LockStatus.Result
                    Select Case LockReturnStatus
                        Case 0
                            sSerial = LockStatus.Serial
                            If Not ReadAuthFile(sSerial) Then
                                MsgBox("This Hardware lock is not authorized for SCIM. Please contact CIM-TECH tech support for more assistance. Lock Serial # " & sSerial, MsgBoxStyle.Information, "Solid-CIM 3D")
                                bLockExists = False
                                Return bLockExists
                            End If
                        Case 3
                            bLockExists = False
                            MsgBox("A Router-CIM Hardware Lock was not found on this computer.", MsgBoxStyle.Information, "Solid-CIM 3D")
                        Case Else
                            bLockExists = False
                            MsgBox("Error encountered: " & sError, MsgBoxStyle.Information, "Solid-CIM 3D")
                    End Select
                Case 1
                    Dim NetStatus As New scnetlockSCIM.clsNetLock.LockRequestStatus
                    NetStatus.ErrorStatus = 0
                    NetStatus.Success = True
                    NetStatus = NetworkLock_s.LocateZALRELIOLock()
                    If NetStatus.ErrorStatus = 0 And NetStatus.Success Then
                        sSerial = NetStatus.hLockSerial
                        If Not ReadAuthFile(sSerial) Then
                            MsgBox("This Hardware lock is not authorized for SCIM. Please contact CIM-TECH tech support for more assistance. Lock Serial # " & sSerial, MsgBoxStyle.Information, "Solid-CIM 3D")
                            bLockExists = False
                            Return bLockExists
                        End If
                    ElseIf NetStatus.ErrorStatus = 10 Then
                        bLockExists = False
                        MsgBox("There are no Solid-CIM hardware locks available on the server at this time. LRS error code: " & NetStatus.ErrorStatus.ToString, MsgBoxStyle.Information, "Solid-CIM 3D")
                    Else
                        bLockExists = False
                        MsgBox("A Solid-CIM Hardware Lock is not available. LRS error code: " & NetStatus.ErrorStatus.ToString, MsgBoxStyle.Information, "Solid-CIM 3D")
                    End If
                Case 3
                    bLockExists = False
                    MsgBox("A Router-CIM Hardware Lock was not found on this computer.", MsgBoxStyle.Information, "Solid-CIM 3D")
                Case 4
                    bLockExists = False
                    MsgBox("The Router-CIM Hardware Lock location was not selected.", MsgBoxStyle.Information, "Solid-CIM 3D")
                Case Else
                    bLockExists = False
                    MsgBox("Error encountered: " & sError, MsgBoxStyle.Information, "Solid-CIM 3D")
            End Select
        Catch ex As System.Exception
            MsgBox("Attempt to get a hardware lock handle failed with an unanticipated error. The reported error is: " & ex.Message, MsgBoxStyle.OkOnly)
        End Try

        LogExit(PROCNAME)
        Return bLockExists
    End Function

    ''' <summary>
    ''' Authorizes a lock serial by decrypting the key file to a plain file beside it and reading
    ''' that file as comma-separated lines. Field 0 is the serial, and a field 1 of FALSE (any case)
    ''' refuses it. A line of exactly nine fields carries an expiry date in field 8. A missing key
    ''' file, a missing decrypted file or no matching line all give False.
    ''' </summary>
    Private Function ReadAuthFile(ByVal psSerial As String) As Boolean
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim objEncryption As New clsEncryption
        If Not System.IO.File.Exists("c:\Router-CIM\rcimauth.key") Then
            Return False
        End If

        objEncryption.DecryptFile("c:\Router-CIM\rcimauth.key", "c:\Router-CIM\rcimauth.zalrelio")
        If System.IO.File.Exists("c:\Router-CIM\rcimauth.zalrelio") Then
            Dim AuthReader As New StreamReader("c:\Router-CIM\rcimauth.zalrelio")
            Dim bAuthorized As Boolean = False
            Dim ExpireDate As Date = #1/1/1900#

            ' Only the first line whose trimmed serial matches is used, because every branch
            ' inside the match leaves the loop.
            Do While Not AuthReader.EndOfStream
                Dim AuthLine() As String = AuthReader.ReadLine.Split(",")
                If AuthLine(0).ToString.Trim = psSerial.ToString.Trim Then
                    bAuthorized = True
                    If AuthLine(1).ToString.Trim.ToUpper = "FALSE" Then
                        bAuthorized = False
                    End If
                    ' A matching line with other than nine fields keeps the result from field 1
                    ' and skips the expiry check.
                    If AuthLine.Length <> 9 Then Exit Do

                    ExpireDate = CDate(AuthLine(8).ToString.Trim)
                    ' Counts whole days from today to the expiry date. An expiry 7 days ahead
                    ' gives DaysLeft 7, a warning, and authorization. An expiry today gives 0 and
                    ' a refusal. An expiry 30 days ahead exits quietly and stays authorized.
                    Dim DaysLeft As Integer = CInt(DateDiff(DateInterval.Day, Now.Date, ExpireDate.Date))
                    If DaysLeft <= 0 Then
                        MsgBox("The trial period for this lock has expired", MsgBoxStyle.Critical, "Trial Period Ending")
                        bAuthorized = False
                        Exit Do
                    End If
                    If DaysLeft > 10 Then Exit Do
                    MsgBox(DaysLeft.ToString & " days remain on your Solid-CIM3D trial period", MsgBoxStyle.Information, "Trial Period close to expiring")
                    Exit Do
                End If
            Loop
            AuthReader.Close()

            LogExit(PROCNAME)
            Return bAuthorized
        Else
            LogExit(PROCNAME)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lisp entry that hands text arguments to CabRecognition.ExportArgs. Arguments are taken in
    ''' order until the first non-text one, which stops the scan and makes the answer nil; if all
    ''' are text the answer is T. For ("a" "b" 5), a and b are still stored and nil is returned.
    ''' With no arguments the answer is an empty buffer and ExportArgs is left as it was.
    ''' </summary>
    <LispFunction("Pass_ScimArgs")> Public Function Pass_ScimArgs(ByVal LispArgs As ResultBuffer) As ResultBuffer
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim ArgsCol As New Collection
        Dim rbResult As New ResultBuffer
        Dim ArgArray As Array = LispArgs.AsArray()
        Dim sArg As String

        For idx As Integer = 0 To UBound(ArgArray)
            If CType(ArgArray.GetValue(idx), TypedValue).TypeCode = LispDataType.Text Then
                sArg = CType(ArgArray.GetValue(idx), TypedValue).Value
                ArgsCol.Add(sArg)
                rbResult = New ResultBuffer(New TypedValue(LispDataType.T_atom))
            Else
                rbResult = New ResultBuffer(New TypedValue(LispDataType.Nil))
                Exit For
            End If
        Next

        If ArgsCol.Count > 0 Then
            CabRecognition.ExportArgs = ArgsCol
        End If

        LogExit(PROCNAME)
        Return rbResult
    End Function

    ''' <summary>
    ''' Script-driven wait paired with BuildPDFExportCmd, which writes CRECWAITFORFILE followed by
    ''' each PDF name. This makes the script pause until the export has produced that file. The
    ''' command waits for the file to appear and age, then spins until it can be opened exclusively.
    ''' </summary>
    <CommandMethod("CRECWAITFORFILE", CommandFlags.NoHistory)> Public Sub WaitForFileToExist()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)
        ' This value is compared with TimeSpan.Ticks, which count 100-nanosecond units, so 50
        ' means 5 microseconds of age.
        Dim waitTime As Integer = 50

        DWG = Application.DocumentManager().MdiActiveDocument
        Using dwgLock As DocumentLock = DWG.LockDocument()
        ED = DWG.Editor

        PStrO = New PromptStringOptions("File: ")
        PStrO.AllowSpaces = True
        Dim PRES As PromptResult = ED.GetString(PStrO)
        If PRES.Status = PromptStatus.OK Then
            ' Script paths are written with forward slashes and are turned back into backslashes
            ' for the file calls.
            Dim fileToMonitor As String = PRES.StringResult.Replace("/", "\")

            If fileToMonitor.Trim <> "" Then

                ' Determine if the file exists.  Even if it's there, wait to
                ' open it until it's older than a given threshold.
                Dim ct As Integer = 0
                Dim startWaiting As DateTime = Now

                ' DoEvents keeps the host's message loop running while polling, since the loop
                ' does not sleep between checks.
                Do
                    If System.IO.File.Exists(fileToMonitor) Then
                        ' Get the current age of the file.
                        Dim fileTime As DateTime = System.IO.File.GetLastWriteTime(fileToMonitor)
                        Dim age As TimeSpan = Now - fileTime
                        If age.Ticks > waitTime Then
                            Exit Do
                        End If
                    Else
                        ' Stop waiting for the file after a few seconds.
                        Dim waitPeriod As TimeSpan = Now - startWaiting
                        ' TimeSpan.Seconds is the seconds component, so the wait for a missing
                        ' file gives up about five seconds after it started.
                        If waitPeriod.Seconds > 4 Then Exit Do
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Loop

                If System.IO.File.Exists(fileToMonitor) Then
                    ' Wait until you can open the file.
                    Do While IsFileAccessible(fileToMonitor) = False
                        ct += 1
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                End If

                LogExit(PROCNAME)
            End If
        End If
        End Using

    End Sub
    ''' <summary>
    ''' Toggles visibility of every layer whose name starts with _CABMAT, except the current layer,
    ''' then flips FeaturesOn. Each layer is flipped relative to its own state, so layers already in
    ''' a different state from the rest stay different.
    ''' </summary>
    <CommandMethod("FV")> Public Sub FV()
        ' ToggleFeatures
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        DWG = Application.DocumentManager.MdiActiveDocument
        DB = DWG.Database
        Trans = DB.TransactionManager.StartTransaction

        Dim CurLayerId As ObjectId = DB.Clayer
        Dim LayerTableRec As LayerTableRecord
        Dim LayerEnum As SymbolTableEnumerator
        Dim CurLayer As LayerTableRecord = Trans.GetObject(CurLayerId, OpenMode.ForRead)

        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
        LayerEnum = LT.GetEnumerator()
        Do While LayerEnum.MoveNext()
            ' Every layer is opened for write, including those that do not match the prefix.
            LayerTableRec = LayerEnum.Current.GetObject(OpenMode.ForWrite)
            If LayerTableRec.Name.ToUpper.StartsWith("_CABMAT") And (LayerTableRec.Name.ToUpper <> CurLayer.Name.ToUpper) Then
                LayerTableRec.IsOff = Not LayerTableRec.IsOff
            End If
        Loop
        LayerEnum.Dispose()

        Trans.Commit()
        Trans.Dispose()

        FeaturesOn = Not FeaturesOn

        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Toggles the hatch layer and all feature layers, and swaps the pick settings while hatches
    ''' are hidden. HatchesOn tracks the toggle. SCIM later turns everything back on and restores
    ''' the saved pick variables if SV left them changed.
    ''' </summary>
    <CommandMethod("SV")> Public Sub SV()
        ' ToggleHoles
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        ' These are bare prefixes without an underscore, so each also matches its face variants.
        ' For example, Hole matches HoleFRONT_1.
        FeatureLayerNames = New Collection
        FeatureLayerNames.Add("OutSide")
        FeatureLayerNames.Add("Bevel")
        FeatureLayerNames.Add("BevelInside")
        FeatureLayerNames.Add("Slot_End")
        FeatureLayerNames.Add("CutOut")
        FeatureLayerNames.Add("Slot_Ball")
        FeatureLayerNames.Add("DadoRec")
        FeatureLayerNames.Add("DoveTailDadoRec")
        FeatureLayerNames.Add("DadoLine")
        FeatureLayerNames.Add("DoveTailDadoLine")
        FeatureLayerNames.Add("RabbetRec")
        FeatureLayerNames.Add("RabbetLine")
        FeatureLayerNames.Add("Hole")
        FeatureLayerNames.Add("PktCutOut")
        FeatureLayerNames.Add("Pocket")
        FeatureLayerNames.Add("Profile")
        FeatureLayerNames.Add("ToeKick")
        FeatureLayerNames.Add("CBore")
        FeatureLayerNames.Add("CSink")
        FeatureLayerNames.Add("EmBossed")
        FeatureLayerNames.Add("PBore")
        FeatureLayerNames.Add("Miter")
        FeatureLayerNames.Add("MiterInside")

        DWG = Application.DocumentManager.MdiActiveDocument
        DB = DWG.Database
        Trans = DB.TransactionManager.StartTransaction()

        Dim LayerTableRec As LayerTableRecord
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
        Dim LayerEnum As SymbolTableEnumerator = LT.GetEnumerator()
        Do While LayerEnum.MoveNext()
            ' Each layer is opened for read and upgraded only when it matches, so unmatched layers
            ' are never write-opened.
            LayerTableRec = LayerEnum.Current.GetObject(OpenMode.ForRead)
            If LayerTableRec.Name.ToUpper = "_CABZZHATCH" Then
                LayerTableRec.UpgradeOpen()
                LayerTableRec.IsOff = Not LayerTableRec.IsOff
                Exit Do
            End If
        Loop

        ' Now turn on and off the feature layers
        LayerEnum.Reset()
        Do While LayerEnum.MoveNext()
            LayerTableRec = LayerEnum.Current.GetObject(OpenMode.ForRead)
            For Each LayerString In FeatureLayerNames
                If LayerTableRec.Name.ToUpper.StartsWith(LayerString.ToUpper()) Then
                    LayerTableRec.UpgradeOpen()
                    LayerTableRec.IsOff = Not LayerTableRec.IsOff
                    ' Exit For flips each layer at most once even when several prefixes match.
                    ' BevelInside_2 starts with both Bevel and BevelInside, and a double flip
                    ' would leave it unchanged.
                    Exit For
                End If
            Next

        Loop
        LayerEnum.Dispose()

        HatchesOn = Not HatchesOn
        ' The saved values are read before the new ones are set: PICKADD 0, PICKSTYLE 1 and QPMODE
        ' 1 while hatches are hidden. Turning hatches back on writes the saved values back.
        If HatchesOn = False Then
            PICKADD = CInt(Application.GetSystemVariable("PICKADD"))
            Application.SetSystemVariable("PICKADD", 0)
            PICKSTYLE = CInt(Application.GetSystemVariable("PICKSTYLE"))
            Application.SetSystemVariable("PICKSTYLE", 1)
            QPMODE = CInt(Application.GetSystemVariable("QPMODE"))
            Application.SetSystemVariable("QPMODE", 1)

        Else
            Application.SetSystemVariable("PICKADD", PICKADD)
            Application.SetSystemVariable("PICKSTYLE", PICKSTYLE)
            Application.SetSystemVariable("QPMODE", QPMODE)
        End If

        Trans.Commit()
        Trans.Dispose()

        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Runs as a command at the end of the PDF script or the no-PDF export, and is called directly
    ''' on the HMI path. It returns from the cut-list table to the saved view and lets the engine
    ''' undo its table-time changes. It then opens the result folder if that is set, and restores
    ''' the viewport visual style saved in orgStyId.
    ''' </summary>
    <CommandMethod("_SCIMRESTOREASSEMBLYVIEW", CommandFlags.NoHistory)> Public Sub SCIMRestoreAssemblyView()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        DWG = Application.DocumentManager.MdiActiveDocument
        Using dwgLock As DocumentLock = DWG.LockDocument()
        ED = DWG.Editor

        ' Table cleanup happens only while an assembly exists. PreviousView is disposed once the
        ' view has been set back.
        If Not IsNothing(CabAsmbly) Then
            If IsTableShowing Then
                ED.SetCurrentView(PreviousView)
                CabRecognition.AfterTableShow()
                IsTableShowing = False
                CurrentTable = Nothing
                PreviousView.Dispose()
                ED.WriteMessage(vbCrLf & "Export Completed.")
            End If

            ' Errors from opening the result folder are ignored so that they cannot stop the view
            ' restore below.
            If Settings.ShowResultFolder Then
                Try
                    If Settings.LastExportDirectory <> "" Then
                        If My.Computer.FileSystem.DirectoryExists(Settings.LastExportDirectory) Then
                            Process.Start(Settings.LastExportDirectory)
                        End If
                    End If
                Catch ex As System.Exception
                End Try
            End If
        End If

        If Not IsNothing(orgStyId) Then
            ' Uses the DB field left by the SCIM run in this instance. The active viewport record
            ' is opened through its *Active name.
            Trans = DB.TransactionManager.StartTransaction()

            Dim vt As ViewportTable = Trans.GetObject(DB.ViewportTableId, OpenMode.ForRead)
            Dim vtr As ViewportTableRecord = Trans.GetObject(vt("*Active"), OpenMode.ForWrite)

            Try
                If Not IsNothing(orgStyId) Then
                    vtr.VisualStyleId = orgStyId
                End If
            Catch ex As System.Exception

            End Try

            Trans.Commit()
            Trans.Dispose()

            ' The viewport table record change reaches the screen only after the tiled viewports
            ' are updated from the database and the drawing is regenerated.
            ED.UpdateTiledViewportsFromDatabase()
            ED.UpdateScreen()
            ED.Regen()
        End If

        End Using
        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Records the drawing's measurement as "0" (imperial) or "1" (metric) under the SCIM_SETTINGS
    ''' registry area before settings are loaded. It then sets decimal places, 4 for imperial and 2
    ''' otherwise. Finally it launches the settings program from the application folder if the file
    ''' is there.
    ''' </summary>
    <CommandMethod("SCIMSET")> Public Sub SCIMSET()
        ' SCIMSet Settings
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim MeasurementSetting As Integer = CInt(Application.GetSystemVariable("MEASUREMENT"))

        If MeasurementSetting = MeasureSetting.Imperial Then
            ' English
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "ACAD", "0")
        ElseIf MeasurementSetting = MeasureSetting.Metric Then
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "ACAD", "1")
        End If

        SCIMSET_StandAlone.GetSolidCIMSettings()

        If MeasurementSetting = MeasureSetting.Imperial Then
            ' English
            Settings.Decs = 4
        Else
            ' Metric
            Settings.Decs = 2
        End If
        If System.IO.File.Exists(Settings.AppFolder & "Solid-Cim Settings.exe") Then
            Process.Start(Settings.AppFolder & "Solid-Cim Settings.exe")
        Else
            MsgBox("Solid-CIM Settings.exe was not found", MsgBoxStyle.Exclamation, "Solid-CIM Settings")
        End If

        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Main recognition command. It checks the lock once per instance, prepares layers and system
    ''' variables, and reconciles any existing assembly and cut-list table. It then loops: build the
    ''' assembly if none exists, otherwise prompt for an option and run it. Cut list, export, lay
    ''' down, CLEAR and exit leave the loop, and most settings changed at the start are restored
    ''' afterwards. Text queued with SendStringToExecute runs only after this command returns.
    ''' </summary>
    <CommandMethod("SCIM")> Public Sub SCIM()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim kwd As String = ""
        Dim opt As String = ""
        Dim bLoop As Boolean = True
        Dim bMatOpt As Boolean = False

        Dim iLayouts As ObjectId
        Dim OneLayout As Group
        Dim LayoutDict As DBDictionary
        Dim dbDictEnum As DbDictionaryEnumerator
        Dim dbEntry As DBDictionaryEntry
        Dim LayoutName As String
        Dim GroupIDs() As ObjectId
        Dim Obj As DBObject

        Dim CollOfLayoutsWithPartNames As New Collection
        Dim AllLayoutNames As New Collection
        Dim objId As ObjectId
        Dim objCnt As Integer
        Dim iNextLayoutNameNum As Integer
        Dim CountForLayoutName As Integer
        Dim OldGroupNames As Collection
        Dim NewGroupNames As Collection
        Dim iRenameIdx As Integer
        Dim CutMin2DCoordCol As New Collection
        Dim CutMax2DCoordCol As New Collection
        Dim PageMin2DCoordCol As New Collection
        Dim bUpdatePartNames As Boolean
        Dim bKeepTable As Boolean = False
        Dim needPartNameOpt As Boolean = True
        Dim bExitMatOpt As Boolean = False
        Dim isw_Laydown As Boolean = False
        Dim bClearCutList As Boolean = False
        Dim LayerTableRec As LayerTableRecord
        Dim LayerEnum As SymbolTableEnumerator
        Dim LayerString As String
        orgStyId = New ObjectId

        Dim objscuWebUpdater As New clsUpdater
        GetSolidCIMSettings()
        EnableSecondShifts()

        ' Either HMI part flag forces SuppressPanels for this run.
        If Settings.HMITrap_Part = True Or Settings.HMILOS_Part = True Then
            Settings.SuppressPanels = True
        End If

        ' Need to check locks here.
        If LockAcquired = False Then
            If objCommonSettings.StandAloneVersion = True Then
                If DoesSCIMLockExist() = False Then
                    MsgBox("SCIM Lock not found. Exiting Solid-CIM 3D.", vbOKOnly + vbInformation, "Solid-CIM 3D")
                    Exit Sub
                Else
                    LockAcquired = True
                End If
            Else
                If IsAutoCIMRunning() = True Then
                    LockAcquired = True
                Else
                    If DoesZALRELIOLockExist() = False Then
                        MsgBox("SCIM Lock not found. Exiting Solid-CIM 3D.", vbOKOnly + vbInformation, "Solid-CIM 3D")
                        Exit Sub
                    Else
                        LockAcquired = True
                    End If
                End If
            End If
        End If

        ' Update check failures are swallowed so that they cannot block recognition.
        If CBool(My.Settings.AutoUpdateCheck) = True Then
            Try
                objscuWebUpdater.CheckVersionStatus()
            Catch ex As System.Exception

            End Try
        End If

        DWG = Application.DocumentManager.MdiActiveDocument
        Using dwgLock As DocumentLock = DWG.LockDocument()
        DB = DWG.Database
        ED = DWG.Editor

        ' Ensure we are not in Paper Space
        Trans = DB.TransactionManager.StartTransaction()
        BTR = Trans.GetObject(DB.CurrentSpaceId, OpenMode.ForRead)
        If BTR.Name.ToUpper = "*PAPER_SPACE" Then
            ED.WriteMessage(vbCrLf & "Exit/Abort. SCIM can not run in Paper Space. Return to Model Space.")
            Trans.Dispose()
            Exit Sub
        End If
        Trans.Dispose()

        Trans = DB.TransactionManager.StartTransaction()
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
        LayerEnum = LT.GetEnumerator()
        ' The hatch layer is switched on at every start, whatever state SV left it in.
        Do While LayerEnum.MoveNext()
            LayerTableRec = LayerEnum.Current.GetObject(OpenMode.ForRead)
            If LayerTableRec.Name.ToUpper = "_CABZZHATCH" Then
                If LayerTableRec.IsOff Then
                    LayerTableRec.UpgradeOpen()
                    LayerTableRec.IsOff = False
                End If
            End If
        Loop

        ' If SV left hatches hidden, its saved pick variables are put back now. bExitMatOpt then
        ' asks for PICKADD and PICKSTYLE to be restored again after the loop, from the values SCIM
        ' saves further down.
        If HatchesOn = False Then
            Application.SetSystemVariable("PICKADD", PICKADD)
            Application.SetSystemVariable("PICKSTYLE", PICKSTYLE)
            Application.SetSystemVariable("QPMODE", QPMODE)
            bExitMatOpt = True
        End If
        HatchesOn = True
        ' Unlike SV's list, these prefixes end in an underscore or a face suffix. Bevel_ therefore
        ' does not match BevelInside_ layers, and each face variant is listed explicitly.
        FeatureLayerNames = New Collection
        FeatureLayerNames.Add("OutSide_")
        FeatureLayerNames.Add("Bevel_")
        FeatureLayerNames.Add("BevelInside_")
        FeatureLayerNames.Add("Slot_End_")
        FeatureLayerNames.Add("CutOut_")
        FeatureLayerNames.Add("Slot_Ball_")
        FeatureLayerNames.Add("DadoRec_")
        FeatureLayerNames.Add("DoveTailDadoRec_")
        FeatureLayerNames.Add("DadoLine_")
        FeatureLayerNames.Add("DoveTailDadoLine_")
        FeatureLayerNames.Add("RabbetRec_")
        FeatureLayerNames.Add("RabbetLine_")
        FeatureLayerNames.Add("Hole_")
        FeatureLayerNames.Add("PktCutOut_")
        FeatureLayerNames.Add("Pocket_")
        FeatureLayerNames.Add("Profile_")
        FeatureLayerNames.Add("ToeKick")
        FeatureLayerNames.Add("CBore_")
        FeatureLayerNames.Add("CSink_")
        FeatureLayerNames.Add("EmBossed_")
        FeatureLayerNames.Add("PBore_")
        FeatureLayerNames.Add("Miter")
        FeatureLayerNames.Add("MiterInside_")
        FeatureLayerNames.Add("OutSideFRONT_")
        FeatureLayerNames.Add("BevelFRONT_")
        FeatureLayerNames.Add("BevelInsideFRONT_")
        FeatureLayerNames.Add("Slot_EndFRONT_")
        FeatureLayerNames.Add("CutOutFRONT_")
        FeatureLayerNames.Add("Slot_BallFRONT_")
        FeatureLayerNames.Add("DadoRecFRONT_")
        FeatureLayerNames.Add("DadoLineFRONT_")
        FeatureLayerNames.Add("RabbetRecFRONT_")
        FeatureLayerNames.Add("RabbetLineFRONT_")
        FeatureLayerNames.Add("HoleFRONT_")
        FeatureLayerNames.Add("PktCutOutFRONT_")
        FeatureLayerNames.Add("PocketFRONT_")
        FeatureLayerNames.Add("ProfileFRONT_")
        FeatureLayerNames.Add("ToeKickFRONT")
        FeatureLayerNames.Add("CBoreFRONT_")
        FeatureLayerNames.Add("CSinkFRONT_")
        FeatureLayerNames.Add("EmBossedFRONT_")
        FeatureLayerNames.Add("PBoreFRONT_")
        FeatureLayerNames.Add("OutSideBACK_")
        FeatureLayerNames.Add("BevelBACK_")
        FeatureLayerNames.Add("BevelInsideBACK_")
        FeatureLayerNames.Add("Slot_EndBACK_")
        FeatureLayerNames.Add("CutOutBACK_")
        FeatureLayerNames.Add("Slot_BallBACK_")
        FeatureLayerNames.Add("DadoRecBACK_")
        FeatureLayerNames.Add("DadoLineBACK_")
        FeatureLayerNames.Add("RabbetRecBACK_")
        FeatureLayerNames.Add("RabbetLineBACK_")
        FeatureLayerNames.Add("HoleBACK_")
        FeatureLayerNames.Add("PktCutOutBACK_")
        FeatureLayerNames.Add("PocketBACK_")
        FeatureLayerNames.Add("ProfileBACK_")
        FeatureLayerNames.Add("ToeKickBACK")
        FeatureLayerNames.Add("CBoreBACK_")
        FeatureLayerNames.Add("CSinkBACK_")
        FeatureLayerNames.Add("EmBossedBACK_")
        FeatureLayerNames.Add("PBoreBACK_")
        FeatureLayerNames.Add("OutSideRIGHT_")
        FeatureLayerNames.Add("BevelRIGHT_")
        FeatureLayerNames.Add("BevelInsideRIGHT_")
        FeatureLayerNames.Add("Slot_EndRIGHT_")
        FeatureLayerNames.Add("CutOutRIGHT_")
        FeatureLayerNames.Add("Slot_BallRIGHT_")
        FeatureLayerNames.Add("DadoRecRIGHT_")
        FeatureLayerNames.Add("DadoLineRIGHT_")
        FeatureLayerNames.Add("RabbetRecRIGHT_")
        FeatureLayerNames.Add("RabbetLineRIGHT_")
        FeatureLayerNames.Add("HoleRIGHT_")
        FeatureLayerNames.Add("PktCutOutRIGHT_")
        FeatureLayerNames.Add("PocketRIGHT_")
        FeatureLayerNames.Add("ProfileRIGHT_")
        FeatureLayerNames.Add("ToeKickRIGHT")
        FeatureLayerNames.Add("CBoreRIGHT_")
        FeatureLayerNames.Add("CSinkRIGHT_")
        FeatureLayerNames.Add("EmBossedRIGHT_")
        FeatureLayerNames.Add("PBoreRIGHT_")
        FeatureLayerNames.Add("OutSideLEFT_")
        FeatureLayerNames.Add("BevelLEFT_")
        FeatureLayerNames.Add("BevelInsideLEFT_")
        FeatureLayerNames.Add("Slot_EndLEFT_")
        FeatureLayerNames.Add("CutOutLEFT_")
        FeatureLayerNames.Add("Slot_BallLEFT_")
        FeatureLayerNames.Add("DadoRecLEFT_")
        FeatureLayerNames.Add("DadoLineLEFT_")
        FeatureLayerNames.Add("RabbetRecLEFT_")
        FeatureLayerNames.Add("RabbetLineLEFT_")
        FeatureLayerNames.Add("HoleLEFT_")
        FeatureLayerNames.Add("PktCutOutLEFT_")
        FeatureLayerNames.Add("PocketLEFT_")
        FeatureLayerNames.Add("ProfileLEFT_")
        FeatureLayerNames.Add("ToeKickLEFT")
        FeatureLayerNames.Add("CBoreLEFT_")
        FeatureLayerNames.Add("CSinkLEFT_")
        FeatureLayerNames.Add("EmBossedLEFT_")
        FeatureLayerNames.Add("PBoreLEFT_")

        Dim LayerNameAndColors As String
        ' Default mapping used when settings supply none: twenty feature names, each mapped to
        ' itself with color index 7 and white RGB.
        If IsNothing(Settings.LayerNamesAndColorsCol) Then
            Settings.LayerNamesAndColorsCol = New Collection

            Dim u As LayerNameAndColorStruc
            LayerNameAndColors = "Outside,Bevel,BevelInside,Slot_End,Slot_Ball,Cutout,Dado,Dovetail,Rabbet,Hole,PktCutout," & _
                                 "Pocket,Profile,ToeKick,CBore,CSink,Embossed,PBore,Miter,MiterInside"
            Dim chAryLayerNameAndColors() As String = LayerNameAndColors.Split(",")
            For Each LayerNameAndColors In chAryLayerNameAndColors
                u = New LayerNameAndColorStruc
                u.SCIM_LayerName = LayerNameAndColors
                u.USER_LayerName = LayerNameAndColors
                u.USER_ColorIndex = 7
                u.R = 255
                u.G = 255
                u.B = 255
                Settings.LayerNamesAndColorsCol.Add(u)
            Next
        End If

        ' Now turn on the feature layers
        LayerEnum.Reset()
        Do While LayerEnum.MoveNext()
            LayerTableRec = LayerEnum.Current.GetObject(OpenMode.ForRead)
            For Each LayerString In FeatureLayerNames
                If LayerTableRec.Name.ToUpper.StartsWith(LayerString.ToUpper()) Then
                    If LayerTableRec.IsOff Then
                        LayerTableRec.UpgradeOpen()
                        LayerTableRec.IsOff = False
                    End If
                End If
            Next

        Loop
        LayerEnum.Dispose()

        Trans.Commit()
        Trans.Dispose()

        ' With an assembly already built and no table showing, the option prompt is shown once
        ' here. Exit checks the assembly against the drawing: if parts were added or removed it is
        ' dropped so that the next run rebuilds it; otherwise part names are refreshed. Any other
        ' choice stays in kwd, and needPartNameOpt stops the loop from prompting again on its
        ' first pass.
        If Not IsNothing(CabAsmbly) Then
            If Not IsTableShowing Then
                If IsDupsHidden Then
                    CmdOptions = "Enter an Option [Cut list/Feature list/Reverse cut side/Show duplicates/Material ON|OFF.../" & _
                                "Add parts/remoVe parts/Expand parts/Lay down parts/exPort/exportNopdf/MODify Part Number/eXit] <eXit>: "
                Else
                    CmdOptions = "Enter an Option [Cut list/Feature list/Reverse cut side/Hide duplicates/Material ON|OFF.../" & _
                                "Add parts/remoVe parts/Expand parts/Lay down parts/exPort/exportNopdf/MODify Part Number/eXit] <eXit>: "
                End If
                PStrO = New PromptStringOptions(vbCrLf & CmdOptions)
                PStrO.AllowSpaces = False

                ' Spaces are not allowed, so a space ends the input like Enter. The answer is
                ' upper-cased before matching.
                kwd = ED.GetString(PStrO).StringResult.ToUpper
                If kwd = "EXIT" OrElse kwd = "X" OrElse kwd = "" Then
                    ' If parts have been removed or added from. Rebuild assembly.
                    If Not CabRecognition.CheckCabAsmbly() Then
                        CabAsmbly = Nothing
                        CabRecognition.CabAsmbly = Nothing
                        CabRecognition.CabMats = Nothing
                        ' The rebuild message appears only when FILEDIA is 1, so scripted runs
                        ' with dialogs off are not interrupted.
                        Dim curfiledia As Integer = CInt(Application.GetSystemVariable("FILEDIA"))
                        If curfiledia = 1 Then
                            MsgBox("Some Parts have been removed or added to Assembly!" & vbCrLf & _
                                    "The complete Assembly will be rebuilt.", MsgBoxStyle.Information, "Solid-CIM 3D")
                        End If
                        Exit Sub
                    Else
                        CabRecognition.UpdatePartNames(True)
                        Exit Sub
                    End If
                End If
                needPartNameOpt = False
            End If
        End If
        Dim FILEDIA As Integer = CInt(Application.GetSystemVariable("FILEDIA"))
        ' MEASUREMENT 0 is imperial and 1 metric. The engine gets 25.4, millimetres per inch, for
        ' metric and 1 otherwise.
        Dim s As Integer = CInt(Application.GetSystemVariable("MEASUREMENT"))
        Dim oscif_mm As Double = 1
        If s = MeasureSetting.Imperial Then
            oscif_mm = 1
        ElseIf s = MeasureSetting.Metric Then
            oscif_mm = 25.4
        End If

        CabRecognition.Units = oscif_mm

        If Not CabRecognition.IsAppearanceRecSettingsCurrent Then
            CabRecognition.GetSymbolSettings()
        End If
        If s = 0 Then
            ' English
            Settings.Decs = 4
        Else
            ' Metric
            Settings.Decs = 2
        End If

        ' Recognition geometry is read in world coordinates.
        ED.CurrentUserCoordinateSystem = Matrix3d.Identity

        Application.SetSystemVariable("CECOLOR", "BYLAYER")
        Application.SetSystemVariable("TRANSPARENCYDISPLAY", 1)
        ' PICKSTYLE and PICKADD are saved before being changed. They are restored after the loop
        ' only when bExitMatOpt is set.
        PICKSTYLE = CInt(Application.GetSystemVariable("PICKSTYLE"))
        Application.SetSystemVariable("PICKSTYLE", 1)
        Application.SetSystemVariable("SOLIDHIST", 0)       ' Need to disable Solid History
        Application.SetSystemVariable("SOLIDCHECK", 0)
        PICKADD = CInt(Application.GetSystemVariable("PICKADD"))
        Application.SetSystemVariable("PICKADD", 2)

        ' PLINECONVERTMODE is saved, set to 1 for the run, and restored after the loop on every
        ' path that reaches it.
        Dim oscif_lasttype As Integer = CInt(Application.GetSystemVariable("PLINECONVERTMODE"))
        Application.SetSystemVariable("PLINECONVERTMODE", 1)

        ' Undo recording stays off for the whole run, except around LayDownParts, and is turned
        ' back on after the loop.
        DB.DisableUndoRecording(True)

        ScimPDFCmd = ""

        ' An existing assembly is reconciled before the loop. If the drawing no longer matches it,
        ' the assembly is dropped and rebuilt inside the loop. Otherwise a showing table is
        ' handled: a missing or erased table just restores the view. A table that fails validation
        ' while the engine still holds one is kept, and the loop is skipped. Any other table has
        ' its edits applied (not for a PDF table) and the view restored. Part names are refreshed
        ' with True only when no table was showing.
        If IsNothing(CabAsmbly) = False Then
            ' Check if parts have been removed from Assembly. Rebuilding whole Assembly
            If Not CabRecognition.CheckCabAsmbly() Then
                CabAsmbly = Nothing
                CabRecognition.CabAsmbly = Nothing
                CabRecognition.CabMats = Nothing
                If FILEDIA = 1 Then
                    MsgBox("Some Parts have been removed or added to Assembly!" & vbCrLf & _
                            "The complete Assembly will be rebuilt.", MsgBoxStyle.Information, "Solid-CIM 3D")
                End If
            Else
                bUpdatePartNames = True
                If IsTableShowing Then
                    bUpdatePartNames = False
                    If IsNothing(CurrentTable) Then
                        ED.SetCurrentView(PreviousView)
                        CabRecognition.AfterTableShow()
                        IsTableShowing = False
                        CurrentTable = Nothing
                        PreviousView.Dispose()
                    ElseIf CurrentTable.IsErased Then
                        ED.SetCurrentView(PreviousView)
                        CabRecognition.AfterTableShow()
                        IsTableShowing = False
                        CurrentTable = Nothing
                        PreviousView.Dispose()
                    Else
                        If Not IsExportingPDF AndAlso Not CabRecognition.ValidateCutListTable() Then
                            If Not IsNothing(CabRecognition.CurrentTable) Then
                                bKeepTable = True
                            Else
                                ED.SetCurrentView(PreviousView)
                                CabRecognition.AfterTableShow()
                                IsTableShowing = False
                                CurrentTable = Nothing
                                PreviousView.Dispose()
                            End If
                        End If
                        If Not bKeepTable Then
                            ED.SetCurrentView(PreviousView)
                            If Not IsExportingPDF Then
                                CabRecognition.UpdateAsmbyFromCutList()
                            End If
                            CabRecognition.AfterTableShow()
                            IsTableShowing = False
                            CurrentTable = Nothing
                            PreviousView.Dispose()
                        End If
                    End If
                End If
                If bKeepTable Then
                    bLoop = False
                Else
                    CabRecognition.UpdatePartNames(bUpdatePartNames)
                End If
            End If
        End If

        Do While bLoop
            ' Reset on each pass; only BuildPDFExportCmd stores a real style in it.
            orgStyId = New ObjectId
            If IsNothing(CabAsmbly) Then
                Trans = DB.TransactionManager.StartTransaction()

                ' Remove incomplete part groups
                LayoutDict = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite)
                If Not IsDBNull(LayoutDict) Then
                    dbDictEnum = LayoutDict.GetEnumerator()
                    Do While dbDictEnum.MoveNext()
                        dbEntry = dbDictEnum.Current
                        LayoutName = dbEntry.Key
                        If LayoutName.ToUpper.StartsWith("CABRECPART") Then
                            iLayouts = LayoutDict.GetAt(LayoutName)
                            OneLayout = Trans.GetObject(iLayouts, OpenMode.ForWrite)
                            GroupIDs = OneLayout.GetAllEntityIds()
                            objCnt = 0
                            For Each objId In GroupIDs
                                Obj = Trans.GetObject(objId, OpenMode.ForRead)
                                ' The managed wrapper type name is compared, so only Solid3d and
                                ' Hatch objects count toward the three.
                                If Obj.GetType.Name.ToUpper = "SOLID3D" Then
                                    objCnt += 1
                                ElseIf Obj.GetType.Name.ToUpper = "HATCH" Then
                                    objCnt += 1
                                End If
                            Next
                            If objCnt <> 3 Then
                                For Each objId In GroupIDs
                                    Obj = Trans.GetObject(objId, OpenMode.ForWrite)
                                    If Obj.GetType.Name.ToUpper <> "SOLID3D" Then
                                        Obj.Erase()
                                    Else
                                        CType(Obj, Solid3d).Layer = "_CabzIgnoredParts"
                                    End If
                                    OneLayout.Remove(objId)
                                Next
                                LayoutDict.Remove(iLayouts)
                            End If
                        End If
                    Loop
                    dbDictEnum.Dispose()
                End If

                ' Rename anonymous part groups to the next free part numbers
                LayoutDict = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
                If Not IsDBNull(LayoutDict) Then
                    ' Finds the highest number after the ten-character CabRecPart prefix. Groups
                    ' CabRecPart3 and CabRecPart7 give 7, so new names start at 8.
                    iNextLayoutNameNum = 0
                    dbDictEnum = LayoutDict.GetEnumerator()
                    Do While dbDictEnum.MoveNext()
                        dbEntry = dbDictEnum.Current
                        LayoutName = dbEntry.Key
                        If LayoutName.ToUpper.StartsWith("CABRECPART") Then
                            CountForLayoutName = CInt(LayoutName.Substring(10))
                            If CountForLayoutName > iNextLayoutNameNum Then
                                iNextLayoutNameNum = CountForLayoutName
                            End If
                        End If
                    Loop
                    dbDictEnum.Dispose()
                    iNextLayoutNameNum += 1

                    OldGroupNames = New Collection
                    NewGroupNames = New Collection
                    LayoutDict = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
                    dbDictEnum = LayoutDict.GetEnumerator()
                    ' Anonymous groups, whose names start with *, are taken as parts when they
                    ' hold exactly three solid or hatch members. Their names are collected first
                    ' and renamed only after the enumeration ends. With a next number of 8, two
                    ' such groups become CabRecPart8 and CabRecPart9.
                    Do While dbDictEnum.MoveNext()
                        dbEntry = dbDictEnum.Current
                        LayoutName = dbEntry.Key
                        If LayoutName.ToUpper.StartsWith("*") Then
                            iLayouts = LayoutDict.GetAt(LayoutName)
                            OneLayout = Trans.GetObject(iLayouts, OpenMode.ForRead)
                            GroupIDs = OneLayout.GetAllEntityIds()
                            objCnt = 0
                            For Each objId In GroupIDs
                                Obj = Trans.GetObject(objId, OpenMode.ForRead)
                                If Obj.GetType.Name.ToUpper = "SOLID3D" Then
                                    objCnt += 1
                                ElseIf Obj.GetType.Name.ToUpper = "HATCH" Then
                                    objCnt += 1
                                End If
                            Next
                            If objCnt = 3 Then
                                OldGroupNames.Add(LayoutName)
                                NewGroupNames.Add("CabRecPart" & iNextLayoutNameNum)
                                iNextLayoutNameNum += 1
                            End If
                        End If
                    Loop
                    dbDictEnum.Dispose()

                    If OldGroupNames.Count > 0 Then
                        iRenameIdx = 1
                        LayoutDict = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
                        For Each LayoutName In OldGroupNames
                            iLayouts = LayoutDict.GetAt(LayoutName)
                            OneLayout = Trans.GetObject(iLayouts, OpenMode.ForWrite)
                            OneLayout.Name = NewGroupNames(iRenameIdx)
                            iRenameIdx += 1
                        Next
                    End If
                End If

                ' Collect the existing part groups
                CollOfLayoutsWithPartNames.Clear()
                AllLayoutNames.Clear()
                LayoutDict = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
                If Not IsDBNull(LayoutDict) Then
                    dbDictEnum = LayoutDict.GetEnumerator()
                    Do While dbDictEnum.MoveNext()
                        dbEntry = dbDictEnum.Current
                        LayoutName = dbEntry.Key
                        If LayoutName.ToUpper.StartsWith("CABRECPART") Then
                            iLayouts = LayoutDict.GetAt(LayoutName)
                            OneLayout = Trans.GetObject(iLayouts, OpenMode.ForRead)
                            GroupIDs = OneLayout.GetAllEntityIds()
                            CollOfLayoutsWithPartNames.Add(GroupIDs)
                            AllLayoutNames.Add(LayoutName)
                        End If
                    Loop
                    dbDictEnum.Dispose()
                End If

                Trans.Commit()
                Trans.Dispose()

                ' Existing part groups take priority: the assembly is rebuilt from them, and only
                ' when that yields nothing are solids recognized afresh below.
                If CollOfLayoutsWithPartNames.Count > 0 Then
                    Settings.ReverseCutSide = False
                    CabAsmbly = CabRecognition.ProcessExistingParts(CollOfLayoutsWithPartNames, AllLayoutNames)
                End If

                If CabAsmbly Is Nothing Then
                    ' The engine's working layers are created once if missing. The ignored-parts
                    ' and hatch layers take their colors from settings; the table and reverse-side
                    ' layers use defaults.
                    Trans = DB.TransactionManager.StartTransaction()
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    If Not LT.Has("_CabzIgnoredParts") Then
                        Dim IgnoredLayer As New LayerTableRecord
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                        IgnoredLayer.Name = "_CabzIgnoredParts"
                        IgnoredLayer.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(Settings.IgnoreColorIndex))
                        LT.Add(IgnoredLayer)
                        Trans.AddNewlyCreatedDBObject(IgnoredLayer, True)
                    End If

                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    If Not LT.Has("_CabzzHatch") Then
                        Dim HatchLayer As New LayerTableRecord
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                        HatchLayer.Name = "_CabzzHatch"
                        HatchLayer.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(Settings.HatchColorIndex))
                        LT.Add(HatchLayer)
                        Trans.AddNewlyCreatedDBObject(HatchLayer, True)
                    End If

                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    If Not LT.Has("_CabzzzTable") Then
                        Dim TableLayer As New LayerTableRecord
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                        TableLayer.Name = "_CabzzzTable"
                        LT.Add(TableLayer)
                        Trans.AddNewlyCreatedDBObject(TableLayer, True)
                    End If

                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    If Not LT.Has("_CabzzzReverseSide") Then
                        Dim ReverseLayer As New LayerTableRecord
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                        ReverseLayer.Name = "_CabzzzReverseSide"
                        LT.Add(ReverseLayer)
                        Trans.AddNewlyCreatedDBObject(ReverseLayer, True)
                    End If

                    ' Read from the still-open layer table before commit. This hidden data layer
                    ' is written by PersistScimConnectStockNames during SCIMCONNECT.
                    Dim HasConnectData As Boolean = LT.Has("zzSCIMConnectData")
                    Trans.Commit()
                    Trans.Dispose()

                    CabRecognition.CabAsmbly = New CabAssembly
                    CabRecognition.CabMats = New CabMaterials
                    ' Connect mode names the assembly after the saved connect drawing; otherwise
                    ' it takes the current drawing's file name.
                    If IsInScimConnect Then
                        CabRecognition.CabAsmbly.AssemblyName = ScimConnectDwgName
                    Else
                        CabRecognition.CabAsmbly.AssemblyName = Path.GetFileNameWithoutExtension(DWG.Name)
                    End If

                    ' A drawing that carries connect data but is opened outside connect mode goes
                    ' through SCIMConnectPersist. A drawing without that data goes through
                    ' InventorLink.
                    If HasConnectData Then
                        If Not IsInScimConnect Then
                            CabRecognition.SCIMConnectPersist()
                        End If
                    Else
                        CabRecognition.InventorLink()
                    End If

                    ' Solids are recognized with reverse cut side off. When the engine reports
                    ' that reversing is needed, AutoReverse produces the assembly instead, and a
                    ' failed build ends the loop.
                    Settings.ReverseCutSide = False
                    CabRecognition.AutoReverseRequired = False
                    CabAsmbly = CabRecognition.ProcessSolids(False)
                    If CabRecognition.AutoReverseRequired Then
                        CabAsmbly = CabRecognition.AutoReverse()
                    End If
                    If CabAsmbly Is Nothing Then
                        Exit Do
                    End If
                Else
                    CabRecognition.CabAsmbly.AssemblyName = Path.GetFileNameWithoutExtension(DWG.Name)
                End If
            Else
                ' The prompt wording depends on IsDupsHidden, and MatOptions is refreshed from the
                ' engine on each pass.
                If IsDupsHidden Then
                    CmdOptions = "Enter an Option [Cut list/Feature list/Reverse cut side/Show duplicates/Material ON|OFF.../" & _
                                "Add parts/remoVe parts/Expand parts/Lay down parts/exPort/exportNopdf/MODify Part Number/eXit] <eXit>: "
                Else
                    CmdOptions = "Enter an Option [Cut list/Feature list/Reverse cut side/Hide duplicates/Material ON|OFF.../" & _
                                "Add parts/remoVe parts/Expand parts/Lay down parts/exPort/exportNopdf/MODify Part Number/eXit] <eXit>: "
                End If
                MatOptions = CabRecognition.GetMaterialSizesOptions()

                ' In material mode each answer toggles a material through SetMaterialOnOff. eXit,
                ' X or an empty answer returns to the main prompt.
                If bMatOpt Then
                    PStrO = New PromptStringOptions(vbCrLf & MatOptions)
                    PStrO.AllowSpaces = False

                    opt = ED.GetString(PStrO).StringResult.ToUpper
                    If opt = "EXIT" OrElse opt = "X" OrElse opt = "" Then
                        bMatOpt = False
                    Else
                        CabRecognition.SetMaterialOnOff(opt)
                    End If
                Else
                    If IsNothing(CabAsmbly) = False Then
                        ' Connect mode never prompts: it exports once, then exits after exportdone
                        ' is set. When needPartNameOpt is False, the answer from the prompt before
                        ' the loop is used without asking again.
                        If IsInScimConnect Then
                            If Not exportdone Then
                                kwd = "EXPORT"
                            Else
                                kwd = "X"
                            End If
                        ElseIf needPartNameOpt Then
                            PStrO = New PromptStringOptions(vbCrLf & CmdOptions)
                            PStrO.AllowSpaces = False

                            kwd = ED.GetString(PStrO).StringResult.ToUpper
                        End If
                    Else
                        kwd = "X"
                    End If

                    ' Restored so that every later pass prompts again.
                    needPartNameOpt = True

                    Select Case kwd
                        ' CLEAR is not in the prompt text but is accepted. It leaves the loop and
                        ' triggers the cleanup after it.
                        Case "CLEAR"
                            bClearCutList = True
                            bLoop = False

                        ' FEXP builds the feature list for export; the other spellings build the
                        ' on-screen list.
                        Case "FEATURE", "FEATURES", "F", "FEXP"
                            If kwd.ToUpper.StartsWith("FEXP") Then
                                CabRecognition.BuildFeatureListForExport()
                            Else
                                CabRecognition.BuildFeatureList()
                            End If
                        Case "ADD", "A"
                            ' USERS1 holding this text marks an assembly that has been laid down.
                            ' Adding parts is then refused and the loop ends.
                            Dim iswstatus As String = Application.GetSystemVariable("USERS1")

                            If iswstatus.Trim.ToUpper = "ASSEMBLY IS LAYING DOWN" Then isw_Laydown = True

                            If isw_Laydown Then
                                ED.WriteMessage(vbCrLf & "Can not add parts to Assembly that is already in LayOut!")
                                bLoop = False
                            Else
                                Settings.ReverseCutSide = False

                                CabRecognition.AutoReverseRequired = False

                                ' An add that leaves the assembly empty sets CabAsmbly to Nothing,
                                ' so the next pass rebuilds it.
                                CabAsmbly = CabRecognition.ProcessSolids(True)
                                If CabAsmbly.Count = 0 Then CabAsmbly = Nothing
                            End If

                        Case "REMOVE", "V"
                            ' Removing is refused when only one part is left. A removal that
                            ' returns Nothing ends the loop.
                            If CabAsmbly.Count > 1 Then
                                CabAsmbly = CabRecognition.RemoveParts(False)
                                If IsNothing(CabAsmbly) Then bLoop = False
                            Else
                                ED.WriteMessage(vbCrLf & "Can not remove last part in Assembly which causes an empty Assembly!")
                            End If
                        Case "REVERSE", "R"
                            ' Reverse clears the stored reversed solids before rerunning
                            ' recognition.
                            Settings.ReverseSolids.Clear()
                            CabAsmbly = CabRecognition.ReversePartSideReRun()
                        Case "EXPAND", "E"
                            CabRecognition.ExpandParts()
                        Case "MOD", "MPN"
                            CabRecognition.ModifyPartNumber()
                        Case "RA"
                        Case "LAYOUT", "L"
                            ' Undo recording is turned on only for the lay-down, so that step is
                            ' recorded for undo. Laying down ends the loop.
                            DB.DisableUndoRecording(False)
                            CabRecognition.LayDownParts()
                            DB.DisableUndoRecording(True)

                            bLoop = False
                        Case "HIDE", "H"
                            ' Continue Do goes back to the prompt when the state already matches.
                            ' Otherwise the engine gets the current state and the flag is flipped.
                            If IsDupsHidden Then
                                Continue Do
                            End If
                            CabRecognition.HideShowDups(IsDupsHidden)
                            IsDupsHidden = True
                        Case "SHOW", "S"
                            If IsDupsHidden = False Then
                                Continue Do
                            End If
                            CabRecognition.HideShowDups(IsDupsHidden)
                            IsDupsHidden = False

                        Case "MAT", "M"
                            bMatOpt = True
                        ' The cut list builds blocks and the table, and saves the prior view in
                        ' PreviousView for the next SCIM or SCIMRestoreAssemblyView. The loop ends
                        ' with the table on screen.
                        Case "CUT", "C"
                            CabRecognition.CreateBlocksForAsmbly()
                            CabRecognition.BeforeTableShow()
                            Dim NullPageCol As Collection = Nothing
                            PreviousView = CabRecognition.CreateCutListTable(CutMin2DCoordCol, CutMax2DCoordCol, NullPageCol)
                            IsExportingPDF = False
                            IsTableShowing = True
                            CurrentTable = CabRecognition.CurrentTable
                            bLoop = False
                            ED.WriteMessage(vbCrLf & "Cut List completed.")

                        Case "HI"
                            CabRecognition.HighLightPart()
                        Case "EXIT", "X", ""
                            bLoop = False
                        Case "EXPORT", "EXPORTNOPDF", "P", "N", "W", "Q", "HMI"
                            ' W and Q apply only when FILEDIA is 0. With dialogs on, those
                            ' keywords do nothing and the loop continues.
                            If Not (FILEDIA = 1 And (kwd.ToUpper.StartsWith("W") Or kwd.ToUpper.StartsWith("Q"))) Then
                                Dim scriptLine As String

                                ' ExportAssembly returns the output base name. An empty name skips
                                ' the PDF step, but the loop still ends.
                                Dim outputfilename As String = CabRecognition.ExportAssembly()
                                bLoop = False
                                ' Now create view for 2D Export
                                If outputfilename <> "" Then
                                    ' Merged exports must not overwrite an existing file, so a
                                    ' numeric suffix is added until no PDF has that name. With
                                    ' Job.pdf and Job_1.pdf present, the name becomes Job_2.
                                    If CabRecognition.MergeExportFiles = True Then
                                        Dim Marker As Integer = 1
                                        Dim baseOutputName As String = outputfilename
                                        Do While File.Exists(outputfilename & ".pdf")
                                            outputfilename = baseOutputName & "_" & Marker
                                            Marker += 1
                                        Loop
                                    End If

                                    ' Three endings follow. Q quits without a PDF, and N or
                                    ' EXPORTNOPDF only restore the view. Every other keyword
                                    ' builds the cut-list table and queues the PDF script, which
                                    ' ends with _SCIMRESTOREASSEMBLYVIEW. SendStringToExecute only
                                    ' queues the text, so it runs after this command ends.
                                    IsTableShowing = False
                                    If FILEDIA = 0 And kwd.ToUpper.StartsWith("Q") Then
                                        scriptLine = "(command ""quit"" ""y"")" & Chr(13)
                                        DWG.SendStringToExecute(scriptLine, True, False, False)
                                    ElseIf kwd.ToUpper = "EXPORTNOPDF" Or kwd.ToUpper.StartsWith("N") Then
                                        scriptLine = "_SCIMRESTOREASSEMBLYVIEW" & Chr(13)
                                        DWG.SendStringToExecute(scriptLine, True, False, False)
                                    Else
                                        If Not IsInScimConnect Then
                                            ED.WriteMessage(vbCrLf & "Generating PDF...")
                                        End If
                                        If Not IsInScimConnect Then
                                            CabRecognition.CreateBlocksForAsmbly()
                                            CabRecognition.BeforeTableShow()
                                            PreviousView = CabRecognition.CreateCutListTable(CutMin2DCoordCol, CutMax2DCoordCol, PageMin2DCoordCol)
                                            IsExportingPDF = True
                                            IsTableShowing = True
                                            CurrentTable = CabRecognition.CurrentTable
                                            scriptLine = BuildPDFExportCmd(outputfilename, CutMin2DCoordCol, CutMax2DCoordCol, PageMin2DCoordCol)
                                            ' W appends a quit to the PDF script for unattended
                                            ' runs.
                                            If FILEDIA = 0 And kwd.ToUpper.StartsWith("W") Then
                                                scriptLine = scriptLine & "(command ""quit"" ""y"")" & Chr(13)
                                                DWG.SendStringToExecute(scriptLine, True, False, False)
                                            ElseIf kwd.ToUpper.StartsWith("HMI") Then
                                                DWG.SendStringToExecute(scriptLine, True, False, False)
                                                If Settings.FreemanSS And SCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                                                    SCIMRestoreAssemblyView()
                                                    If System.IO.File.Exists(ACIMSCIMPath & "_Model.dwg") = True Then
                                                        System.IO.File.Delete(ACIMSCIMPath & "_Model.dwg")
                                                    End If
                                                    DB.SaveAs(ACIMSCIMPath & "_Model.dwg", DwgVersion.Current)
                                                End If
                                                SCIMHost.SCIMComplete()
                                            Else
                                                DWG.SendStringToExecute(scriptLine, True, False, False)
                                            End If
                                        Else
                                            ' In connect mode the PDF script is kept in ScimPDFCmd
                                            ' so that SCIMPDF can queue it again. Without
                                            ' CreatePDFCutlist, only the view restore is queued.
                                            If Settings.CreatePDFCutlist Then
                                                CabRecognition.CreateBlocksForAsmbly()
                                                CabRecognition.BeforeTableShow()
                                                PreviousView = CabRecognition.CreateCutListTable(CutMin2DCoordCol, CutMax2DCoordCol, PageMin2DCoordCol)
                                                IsExportingPDF = True
                                                IsTableShowing = True
                                                CurrentTable = CabRecognition.CurrentTable
                                                scriptLine = BuildPDFExportCmd(outputfilename, CutMin2DCoordCol, CutMax2DCoordCol, PageMin2DCoordCol)
                                                ScimPDFCmd = scriptLine
                                                DWG.SendStringToExecute(ScimPDFCmd, True, False, False)
                                            Else
                                                scriptLine = "_SCIMRESTOREASSEMBLYVIEW" & Chr(13)
                                                DWG.SendStringToExecute(scriptLine, True, False, False)
                                                Threading.Thread.Sleep(1000)
                                                ED.WriteMessage(vbCrLf & "CutList PDF not produced! This function is not supported in AutoCAD2014")
                                            End If
                                            ' USERS3, USERI4 and USERI3 carry flags out of the
                                            ' command. ShowResultFolder goes to USERI4 as 1 or 0,
                                            ' and USERI3 is cleared.
                                            If Settings.PersistSCIMConnect = True Then
                                                Application.SetSystemVariable("FILEDIA", 1)
                                                Application.SetSystemVariable("USERS3", "KEEP AUTOCAD RUNNING")
                                            End If
                                            If Settings.ShowResultFolder Then
                                                Application.SetSystemVariable("USERI4", 1)
                                            Else
                                                Application.SetSystemVariable("USERI4", 0)
                                            End If
                                            Application.SetSystemVariable("USERI3", 0)
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                End If
            End If
        Loop

        ' Lets pending window messages run before the restore steps.
        System.Windows.Forms.Application.DoEvents()

        If IsInScimConnect Then
            Application.SetSystemVariable("USERI3", 0)
        End If

        ' The pick variables are written back here only when SV had hatches hidden at the start.
        If bExitMatOpt Then
            Application.SetSystemVariable("PICKADD", PICKADD)
            Application.SetSystemVariable("PICKSTYLE", PICKSTYLE)
        End If

        Application.SetSystemVariable("PLINECONVERTMODE", oscif_lasttype)

        DB.DisableUndoRecording(False)

        ' CLEAR drops the shared drawing and editor references. It also marks the appearance
        ' settings stale so that the next run reloads them; the transaction itself commits no
        ' changes.
        If bClearCutList Then
            Dim clearTrans As Transaction = DB.TransactionManager.StartTransaction
            Try
                DB = Nothing
                Obj = Nothing
                ED = Nothing
                CabRecognition.IsAppearanceRecSettingsCurrent = False
                isw_Laydown = False

                clearTrans.Commit()

            Catch ex As System.Exception

            Finally
                clearTrans.Dispose()

            End Try
        End If

        ' In preloaded HMI or ACIM monitoring mode, a run that built no assembly reports failure
        ' and signals completion. The transmitter is then stopped and pending commands are
        ' cancelled, with errors ignored.
        If bsWCF.scim_CommandCenterMonitoringActive And (bsWCF.HMISS = "HMI" Or bsWCF.HMISS = "ACIM") And bsWCF.PreLoaded = True Then
            Try
                If CabAsmbly Is Nothing Then
                    SCIMHost.SendSCIMCommMessage("Solid-CIM Import Failed")
                    SCIMHost.SCIMComplete()
                End If
                SCIMHost.StopWCFTransmitter()
                bsWCFPublicFunctions.CancelCommands()
            Catch ex As System.Exception

            End Try
        End If
        End Using


        LogExit(PROCNAME)

    End Sub

    ''' <summary>
    ''' Sets up the monitoring channel. With monitoring active it hooks the application quit events
    ''' so that the transmitter stops on exit, and hooks the editor's quiescent-state events once,
    ''' guarded by bHandlersAdded. It then starts a SolidCIMHost on a fixed named pipe and passes it
    ''' to the engine. PreLoaded is set even when monitoring is off.
    ''' </summary>
    <CommandMethod("PRELOADSCIM")> Public Sub PRELOADSCIM()
        bsWCF.PreLoaded = True
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim BeginTime As DateTime = Now()
        If bsWCF.scim_CommandCenterMonitoringActive = True Then
            AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.QuitWillStart, AddressOf HandleQuitWillStart
            AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.BeginQuit, AddressOf HandleNetBeginQuit

            If bHandlersAdded = False Then
                AddHandler Application.DocumentManager.MdiActiveDocument.Editor.EnteringQuiescentState, AddressOf HandleEnteringQuiescentState
                AddHandler Application.DocumentManager.MdiActiveDocument.Editor.LeavingQuiescentState, AddressOf HandleLeavingQuiescentState
                bHandlersAdded = True
            End If
            SCIMHost = New SolidCIMHost("net.pipe://localhost/SolidCIM/123456789")
            SCIMHost.StartWCFTransmitter()
            CabRecognition.Initialize(SCIMHost)
        End If
        LogExit(PROCNAME)


    End Sub

    ''' <summary>
    ''' Stops the host's transmitter when monitoring is active. Errors are ignored, including the
    ''' case where no host was ever created.
    ''' </summary>
    Public Sub EXITSCIM()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim BeginTime As DateTime = Now()
        If bsWCF.scim_CommandCenterMonitoringActive = True Then
            Try
                SCIMHost.StopWCFTransmitter()
            Catch ex As System.Exception

            End Try
        End If
        LogExit(PROCNAME)


    End Sub
    <CommandMethod("SCIMHELP")> Public Sub SCIMHELP()
        ' SCIMHELP User Guide
        ' Script showing Help User Guide document
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        ' The shell opens the help file with its associated viewer.
        Process.Start(Settings.AppFolder & "Solid-CIM3D.chm")

        LogExit(PROCNAME)

    End Sub

    ''' <summary>
    ''' Queues the PDF script saved by SCIM in connect mode, once. The field is cleared afterwards,
    ''' so a repeat does nothing.
    ''' </summary>
    <CommandMethod("SCIMPDF")> Public Sub SCIMPDF()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        DWG = Application.DocumentManager().MdiActiveDocument

        If Not ScimPDFCmd = "" Then
            DWG.SendStringToExecute(ScimPDFCmd, True, False, False)
        End If
        ScimPDFCmd = ""

        LogExit(PROCNAME)

    End Sub

    ''' <summary>
    ''' Imports a STEP file through a script and then runs SCIMCONNECT on the result. The matching
    ''' .iscc connection file is looked for beside the STEP file, or else picked by the user. Its
    ''' path is passed in USERS5, where CheckForSolidWorksConnection reads it. The Session flag runs
    ''' the command in the application context.
    ''' </summary>
    <CommandMethod("SCSW", CommandFlags.Session)> Public Sub SCSW()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim SwPartFile As String = ""

        Dim fileDialog As New System.Windows.Forms.OpenFileDialog
        ' The wait loop below sleeps 100 ms per try, so 3000 tries allow about 300 seconds after
        ' the first 5-second sleep.
        Dim timeout As Integer = 3000 ' 30 seconds

        ' Only whether this registry lookup yields an empty value matters, in the viewpoint step
        ' below.
        Dim BuildNumber = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Autodesk\AutoCAD\R20.1\ACAD-F001\ProductInfo\AutoCAD 2016 SP1", "BuildVer", "")

        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = Application.AcadApplication
        Dim sSettingsDir As String = My.Settings.SettingsDir
        If sSettingsDir.EndsWith("\") = False Then sSettingsDir = sSettingsDir & "\"
        fileDialog.InitialDirectory = sSettingsDir
        fileDialog.Filter = "Step File|*.step; *.stp"
        fileDialog.Title = "Import Step File from SolidWorks"
        fileDialog.DefaultExt = "step"
        fileDialog.FileName = ""

        If fileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Kept with forward slashes for the script's Import line.
            SwPartFile = fileDialog.FileName.Replace("\", "/")
        Else
            LogExit(PROCNAME)
            Exit Sub
        End If


        Dim FilenameNoExt As String = Path.GetFileNameWithoutExtension(SwPartFile)
        Dim ForgeFile As String = Path.Combine(Path.GetDirectoryName(SwPartFile), FilenameNoExt) & ".iscc"
        Dim ScriptFile As String = Path.Combine(Path.GetDirectoryName(SwPartFile), FilenameNoExt) & ".scr"


        ' Any old script is replaced. The script holds one Import command with the quoted path,
        ' and its trailing space acts as Enter.
        If File.Exists(ScriptFile) Then
            File.Delete(ScriptFile)
            Using writer As StreamWriter = File.CreateText(ScriptFile)
                writer.Write("Import """ & SwPartFile & """ ")
            End Using
        Else
            Using writer As StreamWriter = File.CreateText(ScriptFile)
                writer.Write("Import """ & SwPartFile & """ ")
            End Using
        End If


        ' If this dialog is cancelled, ForgeFile keeps the expected path.
        ' CheckForSolidWorksConnection then finds no file there and treats the drawing as not
        ' connected.
        If Not File.Exists(ForgeFile) Then
            fileDialog.InitialDirectory = sSettingsDir
            fileDialog.Filter = "ISCC File|*.iscc"
            fileDialog.Title = "Import ISCC File from SolidWorks"
            fileDialog.DefaultExt = "iscc"
            fileDialog.FileName = ""

            If fileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ForgeFile = fileDialog.FileName
            End If
        End If

        ' System variables are written under a document lock. FILEDIA 0 keeps file dialogs from
        ' interrupting the script.
        Using docLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
            Application.SetSystemVariable("USERS5", ForgeFile)
            Application.SetSystemVariable("FILEDIA", 0)
        End Using

        ' After a fixed 5-second pause, the loop polls until no AcTranslators process remains or
        ' the tries run out.
        acadApp.ActiveDocument.SendCommand("_script " & ScriptFile & vbCr)
        Threading.Thread.Sleep(5000)
        Dim ACADTimeoutCheck As Process() = Process.GetProcessesByName("AcTranslators")
        Dim count As Integer
        Do While ACADTimeoutCheck.Length > 0 And count < timeout
            ACADTimeoutCheck = Process.GetProcessesByName("AcTranslators")
            Threading.Thread.Sleep(100)
            count += 1
        Loop

        Try
            ' The viewpoint becomes 1,-1,1 through Vpoint when the version text contains 19, and
            ' through -Vpoint when the registry value is empty. Otherwise no viewpoint is set, and
            ' failures here are ignored.
            If acadApp.Application.Version.Contains("19") Then
                acadApp.ActiveDocument.SendCommand("Vpoint" & vbCr & "1,-1,1" & vbCr)
            ElseIf BuildNumber = "" Then
                acadApp.ActiveDocument.SendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
            End If
        Catch ex As System.Exception

        End Try
        Threading.Thread.Sleep(1000)
        ' SCIMCONNECT is called directly and returns before the script file is deleted.
        SCIMCONNECT()
        If File.Exists(ScriptFile) Then File.Delete(ScriptFile)
        LogExit(PROCNAME)

    End Sub



    ''' <summary>
    ''' Same STEP import and connect flow as SCSW, with one extra units step. The first line of the
    ''' .iscc file carries a unit after a #, and the drawing's units and MEASUREMENT are set to
    ''' match before importing.
    ''' </summary>
    <CommandMethod("SCIM360", CommandFlags.Session)> Public Sub SCIM360()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)
        Dim SwPartFile As String = ""

        Dim fileDialog As New System.Windows.Forms.OpenFileDialog
        ' As in SCSW, 3000 tries of 100 ms allow about 300 seconds after the first pause.
        Dim timeout As Integer = 3000 ' 30 seconds

        Dim BuildNumber = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Autodesk\AutoCAD\R20.1\ACAD-F001\ProductInfo\AutoCAD 2016 SP1", "BuildVer", "")

        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = Application.AcadApplication
        Dim sSettingsDir As String = My.Settings.SettingsDir
        If sSettingsDir.EndsWith("\") = False Then sSettingsDir = sSettingsDir & "\"
        fileDialog.InitialDirectory = sSettingsDir
        fileDialog.Filter = "Step File|*.step; *.stp"
        fileDialog.Title = "Import Step File  from Autodesk Fusion 360"
        fileDialog.DefaultExt = "step"
        fileDialog.FileName = ""

        If fileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            SwPartFile = fileDialog.FileName.Replace("\", "/")
        Else
            LogExit(PROCNAME)
            Exit Sub
        End If


        Dim FilenameNoExt As String = Path.GetFileNameWithoutExtension(SwPartFile)
        Dim ForgeFile As String = Path.Combine(Path.GetDirectoryName(SwPartFile), FilenameNoExt) & ".iscc"
        Dim ScriptFile As String = Path.Combine(Path.GetDirectoryName(SwPartFile), FilenameNoExt) & ".scr"


        If File.Exists(ScriptFile) Then
            File.Delete(ScriptFile)
            Using writer As StreamWriter = File.CreateText(ScriptFile)
                writer.Write("Import """ & SwPartFile & """ ")
            End Using
        Else
            Using writer As StreamWriter = File.CreateText(ScriptFile)
                writer.Write("Import """ & SwPartFile & """ ")
            End Using
        End If

        If Not File.Exists(ForgeFile) Then
            fileDialog.InitialDirectory = sSettingsDir
            fileDialog.Filter = "ISCC File|*.iscc"
            fileDialog.Title = "Import ISCC File from Autodesk Fusion 360"
            fileDialog.DefaultExt = "iscc"
            fileDialog.FileName = ""

            If fileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ForgeFile = fileDialog.FileName
            End If
        End If

        Dim unitstr As String
        Dim drawingMeasurement As String
        Dim measurementCommand As String
        Using docLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
            Application.SetSystemVariable("USERS5", ForgeFile)
            Application.SetSystemVariable("FILEDIA", 0)
            drawingMeasurement = Application.GetSystemVariable("MEASUREMENT")
            Dim forgeline() As String
            ' Only the first line is read, and the text after its first # is the unit, so a line
            ' ending #MM gives MM. A line without # leaves the unit empty, and no unit commands
            ' are sent.
            Using forgeReader As New StreamReader(ForgeFile)
                forgeline = forgeReader.ReadLine.Split("#")
            End Using
            If forgeline.Length > 1 Then
                unitstr = forgeline(1)
            Else
                unitstr = ""
            End If

        End Using
        ' IN and FT select -dwgunits option 1 and MEASUREMENT 0; MM, M and CM select option 3 and
        ' MEASUREMENT 1. The other -dwgunits answers are the same in all branches, and the unit
        ' text is compared case-sensitively.
        If unitstr = "IN" Or unitstr = "FT" Then
            measurementCommand = "MEASUREMENT 0 "
            If drawingMeasurement = "1" Then 'Changing to Metric when it doesn't need
                acadApp.ActiveDocument.SendCommand("-dwgunits" & vbCr & "1" & vbCr & vbCr & vbCr & vbCr & "Y" & vbCr & "Y" & vbCr & vbCr)
            Else
                acadApp.ActiveDocument.SendCommand("-dwgunits" & vbCr & "1" & vbCr & vbCr & vbCr & vbCr & "Y" & vbCr & "Y" & vbCr & vbCr)
            End If
            acadApp.ActiveDocument.SendCommand(measurementCommand)
        ElseIf unitstr = "MM" Or unitstr = "M" Or unitstr = "CM" Then
            measurementCommand = "MEASUREMENT 1 "
            If drawingMeasurement = "0" Then 'Changing to Imperial when it doesn't need
                acadApp.ActiveDocument.SendCommand("-dwgunits" & vbCr & "3" & vbCr & vbCr & vbCr & vbCr & "Y" & vbCr & "Y" & vbCr & vbCr)
            Else
                acadApp.ActiveDocument.SendCommand("-dwgunits" & vbCr & "3" & vbCr & vbCr & vbCr & vbCr & "Y" & vbCr & "Y" & vbCr & vbCr)
            End If
            acadApp.ActiveDocument.SendCommand(measurementCommand)
        End If

        acadApp.ActiveDocument.SendCommand("_script " & ScriptFile & vbCr)
        Threading.Thread.Sleep(5000)
        Dim ACADTimeoutCheck As Process() = Process.GetProcessesByName("AcTranslators")
        Dim count As Integer
        Do While ACADTimeoutCheck.Length > 0 And count < timeout
            ACADTimeoutCheck = Process.GetProcessesByName("AcTranslators")
            Threading.Thread.Sleep(100)
            count += 1
        Loop

        Try
            If acadApp.Application.Version.Contains("19") Then
                acadApp.ActiveDocument.SendCommand("Vpoint" & vbCr & "1,-1,1" & vbCr)
            ElseIf BuildNumber = "" Then
                acadApp.ActiveDocument.SendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
            End If
        Catch ex As System.Exception

        End Try
        Threading.Thread.Sleep(1000)
        SCIMCONNECT()
        If File.Exists(ScriptFile) Then File.Delete(ScriptFile)
        LogExit(PROCNAME)

    End Sub

    ''' <summary>
    ''' Queues a SCIM run whose prompts are answered with all and export, the spaces acting as
    ''' Enter. OneButton is set before the text is queued.
    ''' </summary>
    <CommandMethod("OB")> Public Sub OB()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim kwd As String = ""
        Settings.OneButton = True

        DWG = Application.DocumentManager().MdiActiveDocument
        kwd = "scim all  export   "
        DWG.SendStringToExecute(kwd, True, False, False)
        LogExit(PROCNAME)
    End Sub
    ''' <summary>
    ''' Writes a B-rep report for each selected model space solid to its own CSV in a fixed work
    ''' folder. Each file is named after the drawing and the zero-based selection index. Each face
    ''' row gives its surface type and loop count, followed by one row per loop with its type and
    ''' counts of edges by curve kind. A plain box gives six Plane faces, each with one Exterior
    ''' loop of four lines.
    ''' </summary>
    <CommandMethod("SCFC")> Public Sub SCFC()

        Dim idArray() As ObjectId
        Dim objId As ObjectId
        Dim tmpSolid3d As Solid3d
        Dim tmpBrep As Brep
        Dim tmpFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim tmpLoop As BoundaryLoop
        Dim tmpEdge As Edge
        Dim tmpSplineDegree As Integer
        Dim tmpNurbCurve As NurbCurve3d
        Dim tmpLines As Integer
        Dim tmpIndex As Integer
        Dim tmpArcs As Integer
        Dim extCurve3d As ExternalCurve3d

        Dim OutputFilePath As String = "C:\zalrelio_work\SCIM\FeatureCheck\"
        Dim tmpSplines As Integer

        Dim extSurface As ExternalBoundedSurface
        Dim tmpFeature As Feature
        Dim tmpFace2 As Feature.Face
        Dim tmpLoop2 As Feature.Loops

        Dim tmpIndex2 As Integer

        Dim workDb As Database = HostApplicationServices.WorkingDatabase()

        Dim SCIMDWG As Document = Application.DocumentManager.GetDocument(workDb)
        Dim curEd As Editor = SCIMDWG.Editor
        curEd.UpdateTiledViewportsInDatabase()

        Dim tx As Transaction
        Dim blkTbl As BlockTable
        Dim blkRec As BlockTableRecord

        Dim filterValues(1) As TypedValue
        filterValues(0) = New TypedValue(DxfCode.Start, "3DSOLID")
        ' Group code 67 with 0 limits the selection to model space entities.
        filterValues(1) = New TypedValue(DxfCode.ViewportVisibility, 0)

        Dim selectFilter As SelectionFilter = New SelectionFilter(filterValues)

        Dim PSO As New PromptSelectionOptions
        PSO.AllowDuplicates = False
        PSO.MessageForAdding = "Select 3D Solids: "
        Dim promptresults As PromptSelectionResult = curEd.GetSelection(PSO, selectFilter)
        ' A cancelled or empty selection leaves Value as Nothing and ends the command.
        If IsNothing(promptresults.Value) Then Exit Sub
        idArray = promptresults.Value.GetObjectIds()

        tx = workDb.TransactionManager.StartTransaction()
        blkTbl = tx.GetObject(workDb.BlockTableId, OpenMode.ForRead)
        blkRec = blkTbl(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        For i As Integer = 0 To UBound(idArray)

            tmpFeature = New Feature

            objId = idArray(i)
            tmpSolid3d = tx.GetObject(objId, OpenMode.ForWrite)
            tmpBrep = New Brep(tmpSolid3d)

            Using tmpBrep
                tmpFeature.FaceCount = tmpBrep.Faces.Count()

                tmpIndex = 1
                tmpFeature.Faces = New List(Of Feature.Face)
                For Each tmpFace In tmpBrep.Faces
                    tmpFace2 = New Feature.Face
                    tmpFace2.Loops = New List(Of Feature.Loops)
                    tmpFace2.LoopCount = tmpFace.Loops.Count()

                    Using tmpFace
                        ' The surface is cloned so that it can be disposed on its own. The checks
                        ' run in order, so a surface reporting more than one kind gets the first
                        ' match.
                        extSurface = tmpFace.Surface.Clone

                        Using extSurface
                            If extSurface.IsCylinder Then
                                tmpFace2.Type = "Cylinder"
                            ElseIf extSurface.IsCone Then
                                tmpFace2.Type = "Cone"
                            ElseIf extSurface.IsPlane Then
                                tmpFace2.Type = "Plane"
                            ElseIf extSurface.IsNurbs Then
                                tmpFace2.Type = "Nurbs"
                            Else
                                tmpFace2.Type = "Unknown"
                            End If
                        End Using

                        tmpIndex2 = 1
                        For Each tmpLoop In tmpFace.Loops
                            tmpLoop2 = New Feature.Loops

                            tmpLoop2.EdgeCount = tmpLoop.Edges.Count()

                            ' Loops of any other type leave Type unset.
                            If tmpLoop.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then
                                tmpLoop2.Type = "Exterior"
                            ElseIf tmpLoop.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopInterior Then
                                tmpLoop2.Type = "Interior"
                            ElseIf tmpLoop.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopUnclassified Then
                                tmpLoop2.Type = "Unclassified"
                            End If

                            tmpLines = 0
                            tmpArcs = 0
                            tmpSplines = 0
                            For Each tmpEdge In tmpLoop.Edges
                                Using tmpEdge
                                    ' Edges are classified by the degree of their NURBS form.
                                    ' Degree 1 counts as a line and degree 3 as a spline. Degree 2
                                    ' counts as an arc only when the native curve is a circular
                                    ' arc. Other edges count in EdgeCount but in none of the three
                                    ' columns.
                                    tmpNurbCurve = tmpEdge.GetCurveAsNurb()
                                    Using tmpNurbCurve

                                        tmpSplineDegree = tmpNurbCurve.Degree

                                        If tmpSplineDegree = 1 Then
                                            tmpLines += 1
                                        ElseIf tmpSplineDegree = 2 Then

                                            extCurve3d = tmpEdge.Curve
                                            Using extCurve3d
                                                If extCurve3d.IsCircularArc Then
                                                    Using CType(extCurve3d.NativeCurve, CircularArc3d)
                                                        tmpArcs += 1
                                                    End Using
                                                End If
                                            End Using
                                        ElseIf tmpSplineDegree = 3 Then
                                            tmpSplines += 1
                                        End If

                                    End Using

                                End Using

                            Next ' for each edge in loop

                            tmpLoop2.Arcs = tmpArcs
                            tmpLoop2.Lines = tmpLines
                            tmpLoop2.Splines = tmpSplines
                            tmpLoop2.Index = tmpIndex2


                            tmpFace2.Loops.Add(tmpLoop2)

                            tmpIndex2 += 1
                        Next

                    End Using

                    tmpFace2.Index = tmpIndex
                    tmpFeature.Faces.Add(tmpFace2)
                    tmpIndex += 1
                Next


            End Using

            ' A solid with no faces produces no file.
            If tmpFeature.FaceCount > 0 Then

                If Not Directory.Exists(OutputFilePath) Then
                    Directory.CreateDirectory(OutputFilePath)
                End If

                Using outputFile As StreamWriter = New StreamWriter(OutputFilePath & Path.GetFileNameWithoutExtension(SCIMDWG.Name) & "_" & i & ".csv", False)
                    outputFile.WriteLine("Face,Face Type, Loop Count, Loop, Loop Type, Loop Edge Count, Lines, Arcs, Splines")
                    For Each tmpFace2 In tmpFeature.Faces
                        outputFile.WriteLine(tmpFace2.Index & "," & tmpFace2.Type & "," & tmpFace2.LoopCount)
                        For Each tmpLoop2 In tmpFace2.Loops
                            ' Three leading commas put the loop values under the Loop columns of
                            ' the header.
                            outputFile.WriteLine(",,," & tmpLoop2.Index & "," & _
                                                 tmpLoop2.Type & "," & _
                                                 tmpLoop2.EdgeCount & "," & _
                                                 tmpLoop2.Lines & "," & _
                                                 tmpLoop2.Arcs & "," & _
                                                 tmpLoop2.Splines)
                        Next
                    Next
                End Using

            End If

        Next

        tx.Commit()
        tx.Dispose()

    End Sub
    ''' <summary>
    ''' Strips the drawing down to its model space solids. Each solid is moved to layer 0 with the
    ''' ByLayer material, and every other entity SelectAll returns is erased. Layers, named blocks
    ''' and materials are then erased where the database allows. The material dictionary keeps
    ''' ByBlock, ByLayer and Global.
    ''' </summary>
    <CommandMethod("SCP")> Public Sub SCP()

        Dim idArray() As ObjectId = Nothing
        Dim idArray2() As ObjectId = Nothing
        Dim objId As ObjectId

        Dim workDb As Database = HostApplicationServices.WorkingDatabase()
        Dim SCIMDWG As Document = Application.DocumentManager.GetDocument(workDb)
        Dim curEd As Editor = SCIMDWG.Editor()
        curEd.UpdateTiledViewportsInDatabase()

        Dim tx As Transaction
        Dim blkTbl As BlockTable
        Dim blkRec As BlockTableRecord

        Dim filterValues(1) As TypedValue
        filterValues(0) = New TypedValue(DxfCode.Start, "3DSOLID")
        filterValues(1) = New TypedValue(DxfCode.ViewportVisibility, 0)

        Dim selectFilter As SelectionFilter = New SelectionFilter(filterValues)
        Dim promptResults As PromptSelectionResult = curEd.SelectAll(selectFilter)

        Dim matDict As DBDictionary
        Dim labelId As ObjectId
        Dim tmpSolid3d As Solid3d

        If Not IsNothing(promptResults.Value) Then

            idArray = promptResults.Value.GetObjectIds()
            tx = workDb.TransactionManager.StartTransaction()

            blkTbl = tx.GetObject(workDb.BlockTableId, OpenMode.ForRead)
            labelId = blkTbl(BlockTableRecord.ModelSpace)
            blkRec = labelId.GetObject(OpenMode.ForWrite)
            matDict = tx.GetObject(workDb.MaterialDictionaryId, OpenMode.ForWrite)

            For i As Integer = 0 To UBound(idArray)
                objId = idArray(i)
                tmpSolid3d = tx.GetObject(objId, OpenMode.ForWrite)
                tmpSolid3d.Layer = "0"
                tmpSolid3d.Material = "ByLayer"
                tmpSolid3d.MaterialId = matDict("ByLayer")
            Next

            ' Entities not in the solid selection are erased; Contains scans the solid array once
            ' for each entity.
            If Enumerable.Count(idArray) > 0 Then
                promptResults = curEd.SelectAll
                If Not IsNothing(promptResults.Value) Then
                    idArray2 = promptResults.Value.GetObjectIds()
                    For i As Integer = 0 To UBound(idArray2)
                        objId = idArray2(i)
                        If Not idArray Is Nothing AndAlso idArray.Contains(objId) = False Then
                            Dim ent As Entity = tx.GetObject(objId, OpenMode.ForWrite)
                            ent.Erase()
                        End If
                    Next
                End If

                Dim oids = New ObjectIdCollection()

                Dim lyrTable As LayerTable = tx.GetObject(workDb.LayerTableId, OpenMode.ForRead)
                ' Each layer is passed to Purge on its own, and erase is then tried whatever Purge
                ' left in the collection. Layers the database refuses to erase throw, and the
                ' Catch skips them.
                For Each lyrId As ObjectId In lyrTable
                    oids = New ObjectIdCollection()
                    oids.Add(lyrId)
                    workDb.Purge(oids)
                    Try
                        Dim lyrRec As LayerTableRecord = tx.GetObject(lyrId, OpenMode.ForWrite)
                        lyrRec.Erase(True)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                Next

                For Each oid As ObjectId In blkTbl
                    oids = New ObjectIdCollection()
                    oids.Add(oid)
                    workDb.Purge(oids)
                    Try
                        blkRec = tx.GetObject(oid, OpenMode.ForWrite)
                        ' Names starting with * are left in place; these are model space, the
                        ' paper space layouts and anonymous blocks.
                        If blkRec.Name.StartsWith("*") = False Then
                            blkRec.Erase(True)
                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                Next

                ' Loop through the dictionary, deleting all materials except
                ' ByBlock, ByLayer and Global (the default ones that cannot be deleted)
                Dim acMat As Material
                For Each acDBDictEntry As DBDictionaryEntry In matDict
                    acMat = tx.GetObject(acDBDictEntry.Value,
                                               OpenMode.ForWrite)
                    If acMat.Name <> "ByBlock" And _
                       acMat.Name <> "ByLayer" And _
                       acMat.Name <> "Global" Then
                        acMat.Erase()
                    End If
                Next

                tx.Commit()
                tx.Dispose()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Handles the host's start request. The save location is kept in ACIMSCIMPath, and a save
    ''' followed by a SCIM run with the HMI keyword is queued. SCIM's HMI branch later saves the
    ''' model to that path plus _Model.dwg.
    ''' </summary>
    Private Sub StartSCIMCommand(ByVal FileSaveLocation As String) Handles SCIMHost.StartSCIMCommand
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim kwd As String = ""
        Settings.OneButton = True

        DWG = Application.DocumentManager().MdiActiveDocument
        ACIMSCIMPath = FileSaveLocation
        kwd = "saveas  " & FileSaveLocation & Chr(13) & "scim all  hmi   "
        DWG.SendStringToExecute(kwd, True, False, False)
        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Passes the host's text straight to the command line. It is queued and runs after the current
    ''' command.
    ''' </summary>
    Private Sub SendACADCommand(ByVal command As String) Handles SCIMHost.SendCommandtoACAD

        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim kwd As String
        kwd = command
        DWG = Application.DocumentManager().MdiActiveDocument
        DWG.SendStringToExecute(kwd, True, False, False)

    End Sub
    ''' <summary>
    ''' Applies behavior keys sent by the host as a comma-separated list, compared upper-cased with
    ''' spaces removed. Each recognized key only sets a setting True; unknown keys are ignored, and
    ''' nothing here clears a flag. For example, "trap, case" sets HMITrap_Part and HMI_Casegoods.
    ''' </summary>
    Private Sub NotifySCIMOfUniqueBehavior(ByVal SpecialKey As String) Handles SCIMHost.NotifySCIMOfUniqueBehavior

        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        Dim MyKeys() As String

        If SpecialKey.Contains(",") Then
            MyKeys = SpecialKey.Split(",")
        Else
            ReDim MyKeys(0)
            MyKeys(0) = SpecialKey.ToUpper
        End If
        For Each uniquarg As String In MyKeys

            Select Case uniquarg.ToUpper.Replace(" ", "")
                    ''*****Cabinet Specific*****
                Case "TRAP"
                    Settings.HMITrap_Part = True
                Case "LOS"
                    Settings.SuppressPanels = True
                ' Either of these two numeric keys sets the panelization toggle.
                Case "1937", "1525"
                    Settings.HMI_PanelizationToggleCheck = True
                Case "CASE"
                    Settings.HMI_Casegoods = True
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Derives a part name from an @-separated body path, and the second-to-last segment decides
    ''' the rule. If it has a slash, the text between its first / and its last - is taken; otherwise
    ''' segment 1 is used. Board@Cab/Side-3@Asm gives Side, or Cab/Side-3_Board when MultiBodyNames
    ''' is set and there are three segments. Without @, the name comes back as is under
    ''' MultiBodyNames, else as the string "False".
    ''' </summary>
    Private Function ParseSolidWorksPartName(ByVal PartName As String)
#Region "Old Style Rules"
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)
        Dim FirstSegment As String = ""
        If PartName.Contains("@") Then
            Dim Segments() As String = PartName.Split("@")
            If Segments(Segments.Length - 2).Contains("/") Then
                ' This will be a top level assembly name. Grab the first part of the filename
                FirstSegment = Segments(Segments.Length - 2).Substring(Segments(Segments.Length - 2).IndexOf("/") + 1, _
                                                                       Segments(Segments.Length - 2).LastIndexOf("-") - Segments(Segments.Length - 2).IndexOf("/") - 1)
            Else
                FirstSegment = Segments(1)
            End If
            If Settings.MultiBodyNames = True And Segments.Length = 3 Then
                FirstSegment = Segments(1) & "_" & Segments(0)
            End If
            LogExit(PROCNAME)
            Return FirstSegment
        Else
            If Settings.MultiBodyNames = True Then
                Return PartName
            Else
                ' It's SW default body name "Feature1" "Surafce-Extrude1" etc
                Return "False"
            End If

        End If

#End Region
    End Function
    ''' <summary>
    ''' Checks for a pending connection file left in USERS5 by SCSW or SCIM360. When the file
    ''' exists, its path is returned through SolidWorksFileName and sketch data is optionally
    ''' captured. The imported blocks are exploded under a document lock and the view is zoomed to
    ''' extents. USERS5 is cleared in every case, so the same file is not picked up by a later
    ''' connect.
    ''' </summary>
    Private Sub CheckForSolidWorksConnection(ByRef SolidWorksFileName As String, ByRef IsSolidWorksConnectionFile As Boolean)
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = Application.AcadApplication

        LogEntry(PROCNAME)
        Dim SwPartFile As String = ""
        IsSolidWorksConnectionFile = False

        SwPartFile = Application.GetSystemVariable("USERS5")
        If Not SwPartFile = "" Then
            If File.Exists(SwPartFile) Then
                SolidWorksFileName = SwPartFile
                Using docLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
                    EnableSecondShifts()
                    If Settings.RetainSketchData = True Then
                        CabRecognition.GetSketchData()
                    End If
                    CabRecognition.SolidWorksExplodeBlocks()

                    IsSolidWorksConnectionFile = True
                    acadApp.ZoomExtents()
                End Using
            End If
        End If
        Application.SetSystemVariable("USERS5", "")

        LogExit(PROCNAME)

    End Sub

    ''' <summary>
    ''' Gives a solid a whole-body material while carrying per-face materials over. Trans and BTR
    ''' must already be open in the caller, as SCIMCONNECT leaves them. A clone is added to model
    ''' space so that its faces can be addressed through a subentity path. The solid's material is
    ''' set, and created in the material dictionary if missing. Each face material read from the
    ''' clone is written to the same-index face of the solid, and the clone is erased.
    ''' </summary>
    Private Sub AssignMaterial(ByRef sol As Solid3d, ByVal MaterialName As String)
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim MatDict As DBDictionary
        Dim NewMat As Material
        Dim TmpSolid As Solid3d = sol.Clone()
        BTR.AppendEntity(TmpSolid)
        Trans.AddNewlyCreatedDBObject(TmpSolid, True)

        Dim TmpBrep As Brep
        Dim TmpFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim TmpIds() As ObjectId = {TmpSolid.ObjectId}
        Dim TmpPath As New FullSubentityPath(TmpIds, New SubentityId(SubentityType.Null, IntPtr.Zero))
        TmpBrep = New Brep(TmpPath)

        MatDict = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)
        Dim FaceMatId As ObjectId
        Dim bMatFound As Boolean
        Dim FaceIdx As Integer

        ' A new material gets default properties, with the given name as its dictionary key.
        If MatDict.Contains(MaterialName) Then
            sol.Material = MaterialName
            sol.MaterialId = MatDict(MaterialName)
        Else
            MatDict.UpgradeOpen()
            NewMat = New Material
            MatDict.SetAt(MaterialName, NewMat)
            Trans.AddNewlyCreatedDBObject(NewMat, True)
            sol.Material = MaterialName
            sol.MaterialId = MatDict(MaterialName)
        End If

        ' Carry the face materials of the original solid over
        For FaceIdx = 0 To TmpBrep.Faces.Count() - 1
            Dim SolIds() As ObjectId = {sol.ObjectId}
            Dim SolPath As New FullSubentityPath(SolIds, New SubentityId(SubentityType.Null, IntPtr.Zero))
            Dim SolBrep As New Brep(SolPath)
            TmpFace = TmpBrep.Faces.ElementAtOrDefault(FaceIdx)
            Dim SolFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
            Try
                FaceMatId = TmpSolid.GetSubentityMaterial(TmpFace.SubentityPath.SubentId)
                bMatFound = True
            Catch ex As System.Exception
                bMatFound = False
            End Try
            If bMatFound Then
                SolFace = SolBrep.Faces.ElementAtOrDefault(FaceIdx)
                sol.SetSubentityMaterial(SolFace.SubentityPath.SubentId, FaceMatId)
                SolFace.Dispose()
            End If
            TmpFace.Dispose()
            SolBrep.Dispose()
        Next

        MatDict.Dispose()
        TmpBrep.Dispose()
        TmpSolid.Erase()

        LogExit(PROCNAME)
    End Sub

    ''' <summary>
    ''' Stores connect data in the drawing as invisible texts, 0.001 high, at the origin on a layer
    ''' that is switched off. Each part gets two texts, |Part:_name|Stock:_stock and
    ''' |Part:_name|Grain:_direction, looked up by the upper-cased part name. Nothing is written
    ''' when the data layer already exists, so a drawing keeps its first data. SCIM tests for this
    ''' layer to choose how to link an assembly.
    ''' </summary>
    Private Sub PersistScimConnectStockNames(ByVal StockNames As Collection, ByVal GrainDirections As Collection, ByVal PartNames As Collection)
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim DataLayerName As String = "zzSCIMConnectData"
        Trans = DB.TransactionManager.StartTransaction()
        BT = DB.BlockTableId.GetObject(OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)

        Dim DataText As DBText
        Dim StockName As String
        Dim PartName As String
        Dim GrainDir As Double
        Dim DataLayer As LayerTableRecord

        If Not LT.Has(DataLayerName) Then
            DataLayer = New LayerTableRecord
            LT = DB.LayerTableId.GetObject(OpenMode.ForWrite)
            DataLayer.Name = DataLayerName
            LT.Add(DataLayer)
            Trans.AddNewlyCreatedDBObject(DataLayer, True)
            DataLayer = Trans.GetObject(DataLayer.Id, OpenMode.ForWrite)

            For Each PartName In PartNames
                ' A repeated part name is written once per occurrence, each time with the same
                ' stock value.
                StockName = StockNames(PartName.ToUpper)
                DataText = New DBText
                DataText.SetDatabaseDefaults()
                DataText.Layer = DataLayerName
                DataText.Height = 0.001
                DataText.TextString = "|Part:_" & PartName & "|Stock:_" & StockName
                DataText.Visible = False
                DataText.Position = New Point3d(0, 0, 0)
                BTR.AppendEntity(DataText)
                Trans.AddNewlyCreatedDBObject(DataText, True)
            Next

            For Each PartName In PartNames
                GrainDir = GrainDirections(PartName.ToUpper)
                DataText = New DBText
                DataText.SetDatabaseDefaults()
                DataText.Layer = DataLayerName
                DataText.Height = 0.001
                DataText.TextString = "|Part:_" & PartName & "|Grain:_" & GrainDir
                DataText.Visible = False
                DataText.Position = New Point3d(0, 0, 0)
                BTR.AppendEntity(DataText)
                Trans.AddNewlyCreatedDBObject(DataText, True)
            Next

            DataLayer.IsOff = True
        End If

        Trans.Commit()
        Trans.Dispose()

        LogExit(PROCNAME)
    End Sub

    ''' <summary>
    ''' Returns True only when the file can be opened for reading with no sharing allowed. An
    ''' IOException, such as a sharing violation, gives False; other exceptions reach the caller.
    ''' </summary>
    Private Function IsFileAccessible(ByVal filename As String) As Boolean
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Try
            Using File.Open(filename, FileMode.Open, FileAccess.Read, FileShare.None)
                Return True
            End Using
        Catch ex As IOException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the script text that exports the cut-list pages to PDF. Without a DWG To PDF device,
    ''' the script only restores the view. Otherwise it deletes old PDFs, saves the viewport visual
    ''' style, switches to the 2D style and runs -plot. Each page is then exported as a window
    ''' around its bounds and waited for with CRECWAITFORFILE. The script ends by restoring SDI,
    ''' FILEDIA and the assembly view.
    ''' </summary>
    Private Function BuildPDFExportCmd(ByVal jobname As String, ByVal min2DCol As Collection, ByVal max2DCol As Collection, ByVal PageCol As Collection) As String
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim scriptLine As String = ""
        Dim curSDI As Integer
        Dim curFILEDIA As Integer
        Dim pageSuffix As String
        Dim pageCount As Integer
        Dim pageNum As Integer
        Dim minPt As Point3d
        Dim maxPt As Point3d
        Dim measurement As Integer
        Dim unitFactor As Double = 1
        Dim bPlotterFound As Boolean = False
        Dim deleteTries As Integer = 0
        Dim maxDeleteTries As Integer = 5
        Dim bPdfDeleted As Boolean = False
        Dim fileNum As Integer = 1
        Dim pdfName As String
        Dim vt As ViewportTable
        Dim vtr As ViewportTableRecord

        ' The device name is matched exactly, including case.
        For Each plotDevice As String In PlotSettingsValidator.Current.GetPlotDeviceList()
            If plotDevice = "DWG To PDF.pc3" Then
                bPlotterFound = True
                Exit For
            End If
        Next

        If Not bPlotterFound Then
            ED.WriteMessage(vbCrLf & "Could not find plotter!!! Please check your Printer Configuration Search Path")
            scriptLine = "_SCIMRESTOREASSEMBLYVIEW" & vbCr
            Return scriptLine
        Else
            curSDI = CInt(Application.GetSystemVariable("SDI"))
            curFILEDIA = CInt(Application.GetSystemVariable("FILEDIA"))
            measurement = CInt(Application.GetSystemVariable("MEASUREMENT"))
            ' Page margins are in drawing units: 0.25 for imperial and 0.25 × 25.4 = 6.35 for
            ' metric.
            If measurement = MeasureSetting.Imperial Then
                unitFactor = 1
            ElseIf measurement = MeasureSetting.Metric Then
                unitFactor = 25.4
            End If

            ' Remove old PDF files before exporting
            pageCount = PageCol.Count
            pageNum = 0
            pageSuffix = ""
            For Each pageId As ObjectId In PageCol
                pageNum += 1
                If pageCount > 1 Then
                    pageSuffix = "_" & pageNum
                End If
                deleteTries = 0
                bPdfDeleted = False
                Do While deleteTries < maxDeleteTries And Not bPdfDeleted
                    Try
                        If File.Exists(jobname & pageSuffix & ".pdf") Then
                            File.Delete(jobname & pageSuffix & ".pdf")
                        End If
                        Threading.Thread.Sleep(500)
                        If File.Exists(jobname & pageSuffix & ".pdf") Then
                            deleteTries += 1
                            bPdfDeleted = False
                            Threading.Thread.Sleep(500)
                            ED.WriteMessage(vbCrLf & "PDF Could Not Be Deleted")
                        Else
                            bPdfDeleted = True
                        End If
                    Catch ex As System.Exception
                        deleteTries += 1
                        bPdfDeleted = False
                        ED.WriteMessage(vbCrLf & "Error: PDF Could Not Be Deleted")
                        ED.WriteMessage(vbCrLf & ex.Message)
                    End Try
                Loop
            Next

            ' SDI 1 is switched to 0 for the script and put back at the end.
            If curSDI = 1 Then
                scriptLine = scriptLine & "(setvar ""SDI"" 0)" & vbCr
            End If

            Trans = DB.TransactionManager.StartTransaction()
            ' The style saved here is what SCIMRestoreAssemblyView writes back after the script.
            orgStyId = New ObjectId
            vt = Trans.GetObject(DB.ViewportTableId, OpenMode.ForRead)
            vtr = Trans.GetObject(vt("*Active"), OpenMode.ForWrite)
            orgStyId = vtr.VisualStyleId
            Trans.Commit()
            Trans.Dispose()

            scriptLine = scriptLine & "vscurrent" & vbCr & "2d" & vbCr
            scriptLine = scriptLine & "(setvar ""FILEDIA"" 0)" & vbCr
            ' pageSuffix still holds the value left by the deletion loop, so with three pages the
            ' -plot target ends in _3.
            scriptLine = scriptLine & "-plot" & vbCr & vbCr & vbCr & vbCr & "DWG to PDF" & vbCr & jobname.Replace("\", "/") & pageSuffix & ".pdf" & vbCr & "N" & vbCr & "N" & vbCr

            pageNum = 0
            pageSuffix = ""
            For Each pageId As ObjectId In PageCol
                pageNum += 1
                ' The corner collections are 1-based and indexed by page number, so they must hold
                ' at least as many points as PageCol has entries.
                minPt = min2DCol(pageNum)
                maxPt = max2DCol(pageNum)
                If pageCount > 1 Then
                    pageSuffix = "_" & pageNum
                End If
                scriptLine = scriptLine & "(setvar ""FILEDIA"" 0)" & vbCr
                scriptLine = scriptLine & "-export" & vbCr & "pdf" & vbCr & "Window" & vbCr
                ' The window runs from upper-left to lower-right with 0.25 units of margin.
                ' Imperial page bounds (10,20) to (110,80) give 9.7500,80.2500 and
                ' 110.2500,19.7500. The last FormatNumber argument turns off digit grouping, so no
                ' thousands separator splits the x,y pair.
                scriptLine = scriptLine & FormatNumber(minPt.X - 0.25 * unitFactor, 4, , , TriState.False) & "," & FormatNumber(maxPt.Y + 0.25 * unitFactor, 4, , , TriState.False) & vbCr
                scriptLine = scriptLine & FormatNumber(maxPt.X + 0.25 * unitFactor, 4, , , TriState.False) & "," & FormatNumber(minPt.Y - 0.25 * unitFactor, 4, , , TriState.False) & vbCr
                If Settings.UseExportSettings Then
                    scriptLine = scriptLine & "Yes" & vbCr & vbCr & vbCr & vbCr & vbCr & vbCr & "No" & vbCr & "." & vbCr & vbCr
                Else
                    scriptLine = scriptLine & "No" & vbCr
                End If
                ' If the last deletion failed, a free name with a running number is used instead,
                ' such as Job_2_1.pdf while Job_2.pdf remains. fileNum carries on across pages.
                If Not bPdfDeleted Then
                    pdfName = jobname.Replace("\", "/") & pageSuffix & ".pdf"
                    Do While File.Exists(pdfName)
                        pdfName = jobname.Replace("\", "/") & pageSuffix & "_" & fileNum & ".pdf"
                        fileNum += 1
                    Loop
                    scriptLine = scriptLine & pdfName & vbCr
                    ' Each export is followed by CRECWAITFORFILE with the same name, so the next
                    ' page waits until this PDF is written and released.
                    scriptLine = scriptLine & "CRECWAITFORFILE" & vbCr & pdfName & vbCr
                Else
                    scriptLine = scriptLine & jobname.Replace("\", "/") & pageSuffix & ".pdf" & vbCr
                    scriptLine = scriptLine & "CRECWAITFORFILE" & vbCr & jobname.Replace("\", "/") & pageSuffix & ".pdf" & vbCr
                End If
            Next

            If curSDI = 1 Then
                scriptLine = scriptLine & "(setvar ""SDI"" 1)" & vbCr
            End If

            ' The closing lines turn file dialogs back on and queue _SCIMRESTOREASSEMBLYVIEW,
            ' which restores the view and the style saved in orgStyId.
            If curFILEDIA = 1 Or IsInScimConnect Or Not IsNothing(orgStyId) Then
                scriptLine = scriptLine & "(setvar ""FILEDIA"" 1)" & vbCr
                scriptLine = scriptLine & "_SCIMRESTOREASSEMBLYVIEW" & vbCr
            End If

            LogExit(PROCNAME)
            Return scriptLine
        End If
    End Function

    ''' <summary>
    ''' Lisp function that returns the full paths of a chosen folder's immediate subfolders as text
    ''' atoms. When the dialog is cancelled, a fixed test folder is listed instead.
    ''' </summary>
    <LispFunction("GetDirectoryInfo")> Public Function GetDirectoryInfo(ByVal LispArgs As ResultBuffer) As ResultBuffer
        Dim SelectedDir As String = ""
        Dim FolderDialog As New System.Windows.Forms.FolderBrowserDialog
        Dim DirList As New ResultBuffer

        If FolderDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            SelectedDir = FolderDialog.SelectedPath
        Else
            SelectedDir = "C:\SCIM\TestDrawings"
        End If

        For Each DirName As String In Directory.GetDirectories(SelectedDir)
            DirList.Add(New TypedValue(LispDataType.Text, DirName))
        Next

        Return DirList
    End Function

    ''' <summary>
    ''' Both quit handlers stop the transmitter when monitoring is active, ignoring errors so that
    ''' quitting goes on.
    ''' </summary>
    Private Sub HandleQuitWillStart(ByVal sender As Object, ByVal e As EventArgs)
        If bsWCF.scim_CommandCenterMonitoringActive Then
            Try
                SCIMHost.StopWCFTransmitter()
            Catch ex As System.Exception

            End Try
        End If
    End Sub

    Private Sub HandleNetBeginQuit(ByVal sender As Object, ByVal e As EventArgs)
        If bsWCF.scim_CommandCenterMonitoringActive Then
            Try
                SCIMHost.StopWCFTransmitter()
            Catch ex As System.Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads part data from a connection file and tags each model space solid with a part name,
    ''' eight labels and a material. It then saves the drawing and runs SCIM in connect mode, where
    ''' it exports without prompting. Two file kinds are read: the one named in USERS5, and a fixed
    ''' temp.iscc accepted only with a current time stamp. Any exception ends the command with a
    ''' message.
    ''' </summary>
    <CommandMethod("SCIMCONNECT")> Public Sub SCIMCONNECT()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        Dim collPartNames As New Collection
        Dim dictSequence As New Dictionary(Of Integer, String)
        Dim sStockName As String = ""
        Dim collMaterialsCol As New Collection
        Dim collGrainDirCol As New Collection
        Dim collMaterialNames As New Collection
        Dim collLabels As New Collection

        Dim sPart As String
        Dim sDir As String
        Dim iDir As Double
        ' label is replaced by a new array after each store, because the collection keeps the
        ' array reference; refilling it would overwrite the stored labels.
        Dim label(7) As String
        Dim _label(7) As String

        Dim iExportFilePartCount As Integer
        Dim filterValues(0) As TypedValue
        filterValues(0) = New TypedValue(0, "3DSOLID")
        Dim selectFilter As SelectionFilter = New SelectionFilter(filterValues)
        Dim psent As SelectedObject
        Dim sol3D As Solid3d

        ' XData application names: one for the part name and eight for the labels. All are
        ' registered in the RegApp table before use.
        Dim xdatAPPNAMECREC_NAME As String = "CREC_NAME"
        Dim xdatAPPNAMECREC_LABELS() As String = {"CREC_LABEL1", "CREC_LABEL2", _
                                                  "CREC_LABEL3", "CREC_LABEL4", "CREC_LABEL5", _
                                                  "CREC_LABEL6", "CREC_LABEL7", "CREC_LABEL8"}

        Dim xdat1 As ResultBuffer

        ' XData group codes: 1001 for the application name and 1000 for a string.
        Dim iXdatTypeAPPNAME As Integer = 1001
        Dim iXdatTypeSTRING As Integer = 1000

        Dim SwPartFile As String = ""
        Dim ResultFolder As String

        ' Characters removed from material names once split on the spaces: / \ : * ? < > | , ' ; =
        ' and the double quote.
        Dim skipConnectionFile As String = "/ \ : * ? < > | , ' ; = """
        Dim chrAry() As String
        Dim ConnectionFile As StreamReader

        Dim IsSolidWorksConnectionFile As Boolean = False
        Dim SolidWorksFileName As String = ""
        Dim IsSolidWorksMultiBodyConnect As Boolean = False
        Dim IsSolidEdgeMultiBodyConnect As Boolean = False
        Dim SwTreeConnected As Boolean = False
        Dim IsFusionMultiBodyConnect As Boolean = False

        Try
            orgStyId = New ObjectId
            Call CheckForSolidWorksConnection(SolidWorksFileName, IsSolidWorksConnectionFile)
            GetSolidCIMSettings()

            If IsSolidWorksConnectionFile = True Then
                LogDiagnosticData(PROCNAME & " is Solidworksconnectfile")
                ConnectionFile = New StreamReader(SolidWorksFileName)
                Dim cnnctFileId As String = ConnectionFile.ReadLine.Trim
                ' The header line picks the flags. A header without the common text leaves every
                ' list empty, so nothing is tagged. One line is discarded after the header and
                ' another after the save path is formed.
                If cnnctFileId.Contains("Solid-CIM 3D Connection file") = True Then
                    If cnnctFileId.Contains("SolidWorks-Solid-CIM 3D Connection file") Then IsSolidWorksMultiBodyConnect = True
                    If cnnctFileId.Contains("Solid Edge-Solid-CIM 3D Connection file") Then IsSolidEdgeMultiBodyConnect = True
                    If cnnctFileId.Contains("Fusion-Solid-CIM 3D Connection file") Then IsFusionMultiBodyConnect = True
                    ConnectionFile.ReadLine.Trim()
                    ' The tagged drawing is saved in the fixed work folder under the connection
                    ' file's base name.
                    SwPartFile = "C:\zalrelio_work\" & Path.GetFileNameWithoutExtension(SolidWorksFileName) & ".dwg"
                    ConnectionFile.ReadLine.Trim()
                    Dim idex As Integer = 0
                    ' Each part record reads, in order: part name, stock name, grain direction as
                    ' an integer, material name, then the label lines. If the file ends
                    ' mid-record, ReadLine returns Nothing and Trim throws, ending the command
                    ' through the outer Catch.
                    Do While Not ConnectionFile.EndOfStream() = True
                        idex += 1

                        sPart = ConnectionFile.ReadLine.Trim
                        ' The name is made valid as a symbol name before it is used.
                        sPart = SymbolUtilityServices.RepairSymbolName(sPart, False)

                        collPartNames.Add(sPart)

                        ' Before saving the part name, check to see if this part name already exists.
                        ' If it does, make it unique and save that name.
                        If dictSequence.ContainsValue(sPart) = True Then
                            For icount As Integer = 0 To 1000
                                sStockName = sPart & "~*~" & icount
                                If dictSequence.ContainsValue(sStockName) = False Then
                                    dictSequence.Add(idex, sStockName)
                                    Exit For
                                End If
                            Next

                        Else
                            sStockName = sPart
                            dictSequence.Add(idex, sStockName)

                        End If


                        sDir = ConnectionFile.ReadLine.Trim
                        ' Stock, grain and material are keyed by the upper-cased part name, and
                        ' only the first record of a name is kept. Duplicates therefore share
                        ' those values.
                        sPart = sPart.ToUpper
                        If Not collMaterialsCol.Contains(sPart) Then collMaterialsCol.Add(sDir, sPart)

                        sDir = ConnectionFile.ReadLine.Trim
                        ' CInt rounds fractional text and throws on non-numeric text.
                        iDir = CInt(sDir)
                        If Not collGrainDirCol.Contains(sPart) Then collGrainDirCol.Add(iDir, sPart)


                        ' An empty material becomes GENERIC before the characters are stripped.
                        sDir = ConnectionFile.ReadLine.Trim.ToUpper
                        If sDir = "" Then sDir = "GENERIC"
                        chrAry = skipConnectionFile.Split(" ")
                        For Each Item As String In chrAry
                            sDir = sDir.Replace(Item, "")
                        Next
                        If Not collMaterialNames.Contains(sPart) Then collMaterialNames.Add(sDir, sPart)

                        ' NEED LABELS
                        If IsSolidWorksMultiBodyConnect = True Or IsSolidEdgeMultiBodyConnect Or IsFusionMultiBodyConnect Then
                            For iLabelIdx As Integer = 0 To 7
                                label(iLabelIdx) = ConnectionFile.ReadLine.Trim
                            Next
                            ' SolidWorks and Solid Edge write 16 label lines a part; labels 9 to 16 have no XData name here
                            If IsSolidWorksMultiBodyConnect = True Or IsSolidEdgeMultiBodyConnect Then
                                For iLabelIdx As Integer = 8 To 15
                                    ConnectionFile.ReadLine()
                                Next
                            End If
                            ' Labels are stored per stock key, so duplicate parts keep their own
                            ' labels.
                            If Not collLabels.Contains(sStockName) Then
                                collLabels.Add(label, sStockName)
                                ReDim label(7)
                            End If
                        End If
                    Loop

                    ' For these two headers, the part list and stock keys are reversed together.
                    ' The countdown in the tagging loop then hands the first part name to the
                    ' first selected solid. With three parts the names become p3,p2,p1, and keys
                    ' 1,2,3 hold s3,s2,s1.
                    If IsSolidEdgeMultiBodyConnect = True Or IsFusionMultiBodyConnect = True Then
                        Dim collPartNamesReversed As New Collection
                        Dim dictSequenceReversed As New Dictionary(Of Integer, String)

                        For Count As Integer = collPartNames.Count To 1 Step -1
                            collPartNamesReversed.Add(collPartNames(Count))
                            ' the stock name, which keys the labels, stays with its part name
                            dictSequenceReversed.Add(collPartNamesReversed.Count, dictSequence(Count))
                        Next

                        collPartNames = collPartNamesReversed
                        dictSequence = dictSequenceReversed
                    End If
                End If
            Else
                ' Otherwise a fixed temp.iscc in the work folder is tried, and its first line
                ' names the source. For one header the imported blocks are exploded first. The
                ' second line gives the drawing to save, which must exist, and the third a time
                ' stamp that must match before any records are read.
                If File.Exists("C:\zalrelio_work\temp.iscc") Then
                    LogDiagnosticData(PROCNAME & " is InventorConnectfile")
                    ConnectionFile = New StreamReader("C:\zalrelio_work\temp.iscc")
                    Dim cnnctFileId As String = ConnectionFile.ReadLine.Trim
                    If cnnctFileId = "Revit-Solid-CIM 3D Connection file" Then
                        Using docLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
                            CabRecognition.SolidWorksExplodeBlocks()
                        End Using
                    End If
                    If cnnctFileId = "Inventor-Solid-CIM 3D Connection file" Or cnnctFileId = "Revit-Solid-CIM 3D Connection file" Then

                        SwPartFile = ConnectionFile.ReadLine.Trim
                        If File.Exists(SwPartFile) Then

                            Dim dwgcnstmp As Long = ConnectionFile.ReadLine.Trim
                            Dim stampNow As Date = Date.Now
                            Dim dwgcnstmp2 As Long = ConnectStamp(stampNow)

                            ' The stamp may match the current minute or the one on either side, so
                            ' a file written just across a minute boundary is still accepted.
                            If dwgcnstmp = dwgcnstmp2 OrElse dwgcnstmp = ConnectStamp(stampNow.AddMinutes(-1)) OrElse dwgcnstmp = ConnectStamp(stampNow.AddMinutes(1)) Then

                                SwTreeConnected = True

                                ' Records have the layout above, with exactly eight labels and no
                                ' symbol-name repair. SwTreeConnected makes the tagging loop write
                                ' the labels.
                                Dim idex As Integer = 0
                                Do While Not ConnectionFile.EndOfStream() = True
                                    idex += 1

                                    sPart = ConnectionFile.ReadLine.Trim
                                    collPartNames.Add(sPart)

                                    ' Before saving the part name, check to see if this part name already exists.
                                    ' If it does, make it unique and save that name.
                                    If dictSequence.ContainsValue(sPart) = True Then
                                        For icount As Integer = 0 To 1000
                                            sStockName = sPart & "~*~" & icount
                                            If dictSequence.ContainsValue(sStockName) = False Then
                                                dictSequence.Add(idex, sStockName)
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        sStockName = sPart
                                        dictSequence.Add(idex, sStockName)

                                    End If


                                    sDir = ConnectionFile.ReadLine.Trim
                                    sPart = sPart.ToUpper
                                    If Not collMaterialsCol.Contains(sPart) Then collMaterialsCol.Add(sDir, sPart)

                                    sDir = ConnectionFile.ReadLine.Trim
                                    iDir = CInt(sDir)
                                    If Not collGrainDirCol.Contains(sPart) Then collGrainDirCol.Add(iDir, sPart)


                                    sDir = ConnectionFile.ReadLine.Trim.ToUpper
                                    If sDir = "" Then sDir = "GENERIC"
                                    chrAry = skipConnectionFile.Split(" ")
                                    For Each Item As String In chrAry
                                        sDir = sDir.Replace(Item, "")
                                    Next
                                    If Not collMaterialNames.Contains(sPart) Then collMaterialNames.Add(sDir, sPart)


                                    ' NEED LABELS
                                    For iLabelIdx As Integer = 0 To 7
                                        label(iLabelIdx) = ConnectionFile.ReadLine.Trim
                                    Next
                                    If Not collLabels.Contains(sStockName) Then
                                        collLabels.Add(label, sStockName)
                                        ReDim label(7)
                                    End If
                                Loop
                            End If
                        End If
                    End If
                    ConnectionFile.Close()
                Else
                    LogDiagnosticData(PROCNAME & " is neither")


                End If
            End If


            DWG = Application.DocumentManager.MdiActiveDocument
            Using dwgLock As DocumentLock = DWG.LockDocument()
            DB = DWG.Database
            ED = DWG.Editor
            Dim iplus As Integer
            ' Solids are tagged only when records were read and the drawing has solids. Either
            ' way, SCIM then runs in connect mode on the drawing.
            If collPartNames.Count > 0 Then

                LogDiagnosticData(PROCNAME & " Partnames more than zero")
                ' generate Part Numbers
                PSO = New PromptSelectionOptions
                PSO.AllowDuplicates = False
                PSR = ED.SelectAll(selectFilter)
                If Not IsNothing(PSR.Value) Then
                    ' First make sure we have the xdata appnames
                    Trans = DB.TransactionManager.StartTransaction
                    Dim rgapTbl As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
                    If Not rgapTbl.Has(xdatAPPNAMECREC_NAME) Then
                        rgapTbl.UpgradeOpen()
                        Dim regApp As New RegAppTableRecord
                        regApp.Name = xdatAPPNAMECREC_NAME
                        rgapTbl.Add(regApp)
                        Trans.AddNewlyCreatedDBObject(regApp, True)
                    End If
                    For Each sAppNum As String In xdatAPPNAMECREC_LABELS
                        If Not rgapTbl.Has(sAppNum) Then
                            rgapTbl.UpgradeOpen()
                            Dim regApp As New RegAppTableRecord
                            regApp.Name = sAppNum
                            rgapTbl.Add(regApp)
                            Trans.AddNewlyCreatedDBObject(regApp, True)
                        End If
                    Next
                    Trans.Commit()
                    Trans.Dispose()

                    ' Now loop through the selected parts and update xdata with part numbers

                    iplus = collPartNames.Count

                    iExportFilePartCount = PSR.Value.Count
                    For iEntCnt As Integer = 1 To iExportFilePartCount
                        ' Each solid gets its own transaction, and AssignMaterial works through
                        ' the Trans and BTR fields set here.
                        Trans = DB.TransactionManager.StartTransaction
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        psent = PSR.Value.Item(iEntCnt - 1)
                        sol3D = Trans.GetObject(psent.ObjectId, OpenMode.ForWrite)

                        If iplus > 0 Then
                            ' first create the new xdata and assign name
                            sPart = CStr(collPartNames.Item(iplus))
                            sStockName = dictSequence(iplus)
                            xdat1 = New ResultBuffer(New TypedValue(iXdatTypeAPPNAME, xdatAPPNAMECREC_NAME), _
                                                    New TypedValue(iXdatTypeSTRING, sPart))
                            ' Each assignment carries a single application name, so the part-name
                            ' and label groups sit side by side on the solid.
                            sol3D.XData = xdat1
                            xdat1.Dispose()
                            Dim SWMaterial As String
                            SWMaterial = collMaterialNames.Item(sPart)

                            ' Labels are written for the IsSolidEdgeMultiBodyConnect and
                            ' IsSolidWorksMultiBodyConnect headers and for stamped tree files.
                            ' They are looked up by stock key, so duplicates get their own labels.
                            If IsSolidEdgeMultiBodyConnect = True Or IsSolidWorksMultiBodyConnect = True Or SwTreeConnected Then
                                _label = collLabels.Item(sStockName)
                                For iLabelIdx As Integer = 0 To 7
                                    xdat1 = New ResultBuffer(New TypedValue(iXdatTypeAPPNAME, xdatAPPNAMECREC_LABELS(iLabelIdx)), _
                                                            New TypedValue(iXdatTypeSTRING, _label(iLabelIdx)))
                                    sol3D.XData = xdat1
                                    xdat1.Dispose()
                                Next
                            End If

                            AssignMaterial(sol3D, SWMaterial)
                        End If

                        Trans.Commit()
                        Trans.Dispose()

                        iplus -= 1

                        ' Large part lists pump window messages between solids.
                        If collPartNames.Count > 300 Then System.Windows.Forms.Application.DoEvents()
                    Next

                    If Not PSR.Value Is Nothing Then PSR.Value.Dispose()

                    ' The engine receives the stock, grain and label data, which are also
                    ' persisted in the drawing before it is saved to the connect path.
                    CabRecognition.StockNames = collMaterialsCol

                    CabRecognition.GrainDirections = collGrainDirCol
                    CabRecognition.Labels = collLabels
                    PersistScimConnectStockNames(collMaterialsCol, collGrainDirCol, collPartNames)
                    DB.SaveAs(SwPartFile, DwgVersion.Current)
                End If
            Else
                LogDiagnosticData(PROCNAME & " no partnames")

            End If
            ' Sets connect mode for the nested SCIM run. exportdone False makes its first pass
            ' export, FILEDIA 0 keeps dialogs off, and USERI3 is set to 1. The flags and OneButton
            ' are reset after SCIM returns.
            IsInScimConnect = True
            exportdone = False
            CabRecognition.IsInScimConnect = True
            Settings.OneButton = True
            If SwPartFile = "" Then
                SwPartFile = Path.GetFileNameWithoutExtension(DWG.Name)
            End If

            ScimConnectDwgName = Path.GetFileNameWithoutExtension(SwPartFile)
            Application.SetSystemVariable("FILEDIA", 0)
            Application.SetSystemVariable("USERI3", 1)

            SCIM()
            IsInScimConnect = False
            exportdone = True
            CabRecognition.IsInScimConnect = False
            Settings.OneButton = False

            ' USERS4 names the result folder, which is opened when ShowResultFolder is set; errors
            ' are ignored.
            ResultFolder = Application.GetSystemVariable("USERS4")
            If Settings.ShowResultFolder Then
                Try
                    If (My.Computer.FileSystem.DirectoryExists(ResultFolder)) Then
                        Process.Start(ResultFolder)
                    End If
                Catch ex As System.Exception
                End Try

            End If

            Application.SetSystemVariable("FILEDIA", 1)
            End Using

        Catch ex As System.Exception
            MsgBox("Exception. SCIMCONNECT: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try
        LogExit(PROCNAME)

    End Sub
    ''' <summary>
    ''' Builds a number by joining year, month, day, hour and minute as text with no zero padding.
    ''' Month 3, day 5, hour 9 and minute 7 append 3597 after the year digits. SCIMCONNECT compares
    ''' the file's stamp against numbers built this way.
    ''' </summary>
    Private Function ConnectStamp(ByVal stampTime As Date) As Long
        Return CLng(stampTime.Year & stampTime.Month & stampTime.Day & stampTime.Hour & stampTime.Minute)
    End Function

    ''' <summary>
    ''' Alias that runs SCIMCONNECT directly.
    ''' </summary>
    <CommandMethod("SCIMEX")> Public Sub SCIMEX()
        Dim PROCNAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name.ToString()
        LogEntry(PROCNAME)

        SCIMCONNECT()

        LogExit(PROCNAME)

    End Sub
End Class
