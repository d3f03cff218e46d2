' Exports the active Solid Edge part, sheet-metal or assembly document into a job folder of STEP,
' flat DXF and .iscc connection files, then starts an ACADConnector translation. OnControlClick
' dispatches on CommandId: command 0 edits the STEP translator INI, calls ReadSCIMSettings,
' rebuilds the job folder, walks the assembly tree and starts the asynchronous run; commands 1 to
' 4 are smaller tools. Fields carry the settings, stepFileName, progressDlg and
' PartRecognitionDictionary from that run into the connector callbacks. With DalvoRixSS False,
' parts go into one shared .iscc file; with it True, sheet-metal parts get files of their own and
' MoveFiles gathers the results.
Imports System
Imports System.IO
Imports System.Data
Imports System.Text
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Collections.ObjectModel

Imports SolidEdgeCommunity.AddIn
Imports SolidEdgeFramework
Imports SolidEdgeAssembly
Imports SolidEdgePart
Imports Microsoft.VisualBasic.FileIO

Imports System.Threading

''' <summary>
''' A ribbon whose layout comes from an embedded XML resource; every button press arrives in
''' OnControlClick, and the CommandId of the control selects the action.
''' </summary>
Class Ribbon2d
    Inherits Ribbon
    ''' <summary>
    ''' Must match the manifest name of the embedded ribbon XML, because the constructor passes it
    ''' to LoadXml together with the executing assembly.
    ''' </summary>
    Const _embeddedResourceName As String = "SECIMAddIn.Ribbon2d.xml"
    ''' <summary>
    ''' objApp and ObjSEDocument are reassigned from the add-in instance at the start of each
    ''' command that uses them, so values left from an earlier click are overwritten.
    ''' </summary>
    Dim objApp As SolidEdgeFramework.Application = Nothing
    Dim ObjSEDocument As SolidEdgeFramework.SolidEdgeDocument = Nothing
    Dim objAsm As SolidEdgeAssembly.AssemblyDocument = Nothing
    Private objOccu2 As SolidEdgeAssembly.Occurrence = Nothing
    Private objOccu As SolidEdgeAssembly.Occurrence = Nothing
    Private objOccus As SolidEdgeAssembly.Occurrences = Nothing
    Private subOccus As SolidEdgeAssembly.SubOccurrences = Nothing
    Private objSubOccu As SolidEdgeAssembly.SubOccurrence = Nothing
    Private objSubOccu2 As SolidEdgeAssembly.SubOccurrence = Nothing
    Private objsuboccu3 As SolidEdgeAssembly.SubOccurrence = Nothing
    Private subOccus2 As SolidEdgeAssembly.SubOccurrences = Nothing
    Private suboccus3 As SolidEdgeAssembly.SubOccurrences = Nothing
    Private suboccus4 As SolidEdgeAssembly.SubOccurrences = Nothing
    Private ObjSEPropertySet As SolidEdgeFramework.PropertySets = Nothing
    Private ObjSEProperties As SolidEdgeFramework.Properties = Nothing
    Private ObjSEProperty As SolidEdgeFramework.Property = Nothing
    Private HiddenPSMParts As Microsoft.VisualBasic.Collection = New Collection
    ''' <summary>
    ''' Keyed by part name, with the value counting how often that sheet-metal part occurred.
    ''' Command 0 replaces it at the start of each run. ExportIndividualParts fills it only when
    ''' PartRecognition is True, and MoveFiles reads it to rewrite the quantity column of the merged
    ''' CSV.
    ''' </summary>
    Private PartRecognitionDictionary As New Dictionary(Of String, Integer)

    Private buffer As StringBuilder = New StringBuilder
    ''' <summary>
    ''' Initial STEP.ini path, replaced in command 0 when the major version matches one of the
    ''' listed cases; for any other major version this value stays in use.
    ''' </summary>
    Private steploc As String = "C:\Program Files\Solid Edge ST10\Preferences\Translators\STEP.ini"
    Private path As String
    Private documentFileName As String
    Private stepFileName As String
    ''' <summary>
    ''' Root of all job folders. Each job writes to DefaultDirectory\&lt;step name without .stp&gt;,
    ''' and command 1 opens this same root.
    ''' </summary>
    Private DefaultDirectory As String = "C:\zalrelio_work\SE_SCIM"
    Private progressDlg As ProgressDialog
    ''' <summary>
    ''' Read from the settings file. The value "SB", compared without regard to case, switches on
    ''' DalvoRixSS.
    ''' </summary>
    Private SecondShift As String = ""
    ''' <summary>
    ''' When True, a repeated sheet-metal part is exported once and only its count is raised; when
    ''' False, every occurrence is exported under a unique name.
    ''' </summary>
    Private PartRecognition As Boolean = False
    ''' <summary>
    ''' Nothing or an empty collection makes CheckPartFilters accept every part.
    ''' </summary>
    Private PartFilters As ObservableCollection(Of PartFiltering)
    ''' <summary>
    ''' Maps a part property name to a numbered label slot in the .iscc block; Nothing makes the
    ''' writers use the LABELn custom properties instead.
    ''' </summary>
    Private PropertyMapping As ObservableCollection(Of PartPropertyMapping)
    ''' <summary>
    ''' Templates of one line each, where &lt;Name&gt; is replaced by the part property of that
    ''' name; ReadSCIMSettings creates the list before anything reads it.
    ''' </summary>
    Private TextBlockFields As List(Of String)
    ''' <summary>
    ''' Destination for MoveFiles; it is passed to the connector only in DalvoRixSS mode.
    ''' </summary>
    Private ExportFolder As String = ""
    ''' <summary>
    ''' Chooses between the per-part export (True) and the single shared .iscc file (False); only
    ''' ReadSCIMSettings sets it.
    ''' </summary>
    Private DalvoRixSS As Boolean = False
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
    ''' <summary>
    ''' Built from AppFolder when the object is constructed, so a later change to AppFolder does not
    ''' change this path.
    ''' </summary>
    Public SolidCIMSettingsEXE As String = AppFolder & "Solid-Cim Settings.exe"

    ''' <summary>
    ''' Builds the ribbon by loading the XML resource named above from this assembly.
    ''' </summary>
    Public Sub New()
        Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()
        LoadXml(assembly, _embeddedResourceName)
    End Sub

    ''' <summary>
    ''' CommandId 0 runs the export, 1 opens the job root, 2 adds custom Label1 to Label8
    ''' properties, 3 opens the property dialog, and 4 collects property names into the settings
    ''' file and starts the settings program.
    ''' </summary>
    Public Overrides Sub OnControlClick(control As RibbonControl)
        Dim version As String = ""
        Dim majorVersion As String = ""
        ' A list of separators and quote characters, one per token and split on spaces below; the
        ' doubled quote at the end is one literal quote character.
        Dim charsToRemove As String = "/ \ : * ? < > | , ' ; = """
        If (control.CommandId = 0) Then
            Try
                Dim text As String
                objApp = SolidEdgeCommunity.AddIn.SolidEdgeAddIn.Instance.Application
                ' A fresh dictionary per run keeps part counts from an earlier export out of this
                ' job's CSV.
                PartRecognitionDictionary = New Dictionary(Of String, Integer)
                version = objApp.Version

                ' Text before the first dot, so "225.00.01" gives "225". A version with no dot
                ' makes Substring throw, which lands in the Catch below and aborts with the
                ' preferences message.
                majorVersion = version.Substring(0, version.IndexOf("."))
                ' Stops before any file is touched when the registry key and major version are not
                ' accepted.
                If Not CheckSoftwareVersion() Then
                    MsgBox("Solid-CIM 3D is not compatible with this version of Solid Edge. Please contact BRAVINOR at 800-555-0199 for more assistance.", MsgBoxStyle.Exclamation, "Solid-CIM 3D Incompatible Version")
                    Exit Sub
                End If

                ' Must run before the export steps: it sets DalvoRixSS, ExportFolder, filters,
                ' mapping and TextBlockFields, which all later steps read.
                ReadSCIMSettings()

                ' Picks the translator INI of the running major version. The four edits below
                ' change that file on disk, so they apply to every later STEP export of that
                ' installation.
                Select Case majorVersion
                    Case "226"
                        steploc = "C:\Program Files\Siemens\Solid Edge 2026\Preferences\Translators\STEP.ini"
                    Case "225"
                        steploc = "C:\Program Files\Siemens\Solid Edge 2025\Preferences\Translators\STEP.ini"
                    Case "224"
                        steploc = "C:\Program Files\Siemens\Solid Edge 2024\Preferences\Translators\STEP.ini"
                    Case "223"
                        steploc = "C:\Program Files\Siemens\Solid Edge 2023\Preferences\Translators\STEP.ini"
                    Case "222"
                        steploc = "C:\Program Files\Siemens\Solid Edge 2022\Preferences\Translators\STEP.ini"
                End Select

                ' Each edit reads the whole file, replaces exact text and writes it back; text
                ' that does not match, such as different spacing, is left unchanged. Any read or
                ' write failure jumps to the Catch and ends the command.
                text = My.Computer.FileSystem.ReadAllText(steploc).Replace("Export Displayed Parts=Off", "Export Displayed Parts=On")
                My.Computer.FileSystem.WriteAllText(steploc, text, False)

                ' Both ap214 and ap242 become ap203, so the protocol ends up the same whichever of
                ' the three was set.
                text = My.Computer.FileSystem.ReadAllText(steploc).Replace("ap214", "ap203").Replace("ap242", "ap203")
                My.Computer.FileSystem.WriteAllText(steploc, text, False)

                ' Millimeters, meters and centimeters all become inches; other unit names are left
                ' as they are.
                text = My.Computer.FileSystem.ReadAllText(steploc).Replace("Export Units=Millimeters", "Export Units=Inches").Replace("Export Units=Meters", "Export Units=Inches").Replace("Export Units=Centimeters", "Export Units=Inches")
                My.Computer.FileSystem.WriteAllText(steploc, text, False)

                text = My.Computer.FileSystem.ReadAllText(steploc).Replace("Enable Logging=On", "Enable Logging=Off")
                My.Computer.FileSystem.WriteAllText(steploc, text, False)
            Catch ex As Exception

                MsgBox("Error Getting Step File Preferences", MsgBoxStyle.Exclamation)
                Exit Sub

            End Try
            Try
                ' With no active document the cast throws, and the Catch shows the message about
                ' an open document.
                ObjSEDocument = CType(objApp.ActiveDocument, SolidEdgeFramework.SolidEdgeDocument)
                ' Drawings cannot be exported, so the command ends here for a draft document.
                If ObjSEDocument.type = SolidEdgeConstants.DocumentTypeConstants.igDraftDocument Then
                    MsgBox("You must be in a ASM, PSM, or PAR Environment", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' documentFileName is the text after the last "/" or "\" and is cut just after the
                ' first ".par"; "X:\Jobs\Bracket.par" gives "Bracket.par". IndexOf returns -1 when
                ' ".par" is absent, which keeps only the first three characters.
                If ObjSEDocument.type = SolidEdgeConstants.DocumentTypeConstants.igPartDocument Then
                    path = ObjSEDocument.FullName
                    If path.Contains("/") Then
                        documentFileName = path.Substring(path.LastIndexOf("/") + 1)
                    Else
                        documentFileName = path.Substring(path.LastIndexOf("\") + 1)
                    End If
                    documentFileName = documentFileName.Substring(0, documentFileName.IndexOf(".par") + 4)
                ElseIf ObjSEDocument.type = SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument Then
                    path = ObjSEDocument.FullName
                    If path.Contains("/") Then
                        documentFileName = path.Substring(path.LastIndexOf("/") + 1)
                    Else
                        documentFileName = path.Substring(path.LastIndexOf("\") + 1)
                    End If
                    documentFileName = documentFileName.Substring(0, documentFileName.IndexOf(".psm") + 4)
                ElseIf ObjSEDocument.type = SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument Then
                    ' The assembly is also kept as objAsm because later steps read it through the
                    ' assembly type.
                    objAsm = CType(objApp.ActiveDocument, SolidEdgeAssembly.AssemblyDocument)
                    path = objAsm.FullName
                    If path.Contains("/") Then
                        documentFileName = path.Substring(path.LastIndexOf("/") + 1)
                    Else
                        documentFileName = path.Substring(path.LastIndexOf("\") + 1)
                    End If
                    documentFileName = documentFileName.Substring(0, documentFileName.IndexOf(".asm") + 4)
                End If

            Catch ex As Exception
                MsgBox("A Solid Edge Document must be Open" & vbCrLf & vbCrLf & "If a document is open, ensure only one instance of Solid Edge is running", MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

            ' Contains and Replace both look for the text anywhere in the name, not only in the
            ' extension; "Bracket.asm" gives "Bracket.stp". The "asm" test comes first, then
            ' "psm", then "par".
            If documentFileName.Contains("asm") Then
                stepFileName = documentFileName.Replace("asm", "stp")
            ElseIf documentFileName.Contains("psm") Then
                stepFileName = documentFileName.Replace("psm", "stp")
            ElseIf documentFileName.Contains("par") Then
                stepFileName = documentFileName.Replace("par", "stp")
            End If

            ' Splitting on spaces yields one token per character to strip. This runs after
            ' stepFileName was derived, so it changes only documentFileName.
            Dim charsToRemoveList As String() = charsToRemove.Split(" ")
            For i = 0 To UBound(charsToRemoveList)
                documentFileName = documentFileName.Replace(charsToRemoveList(i), "")
            Next
            ' The job folder is deleted and recreated, so each run starts empty. Every job folder path
            ' is the STEP name without ".stp" ("Bracket"), so all files of the job go to one folder.
            If Not Directory.Exists(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\") Then
                Directory.CreateDirectory(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\")
            Else
                ' Delete(True) removes the folder and everything in it before it is made again.
                Dim di As New IO.DirectoryInfo(DefaultDirectory & "\" & stepFileName.Replace(".stp", ""))
                di.Delete(True)
                Directory.CreateDirectory(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\")
            End If
            Try
                ' The connection file is named like the STEP file with "stp" replaced, so
                ' "Bracket.stp" gives "Bracket.iscc". A failure here ends the command without a
                ' message.
                If My.Computer.FileSystem.FileExists(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName.Replace("stp", "iscc")) Then
                    My.Computer.FileSystem.DeleteFile(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName.Replace("stp", "iscc"))
                End If
            Catch exx As Exception

                Exit Sub
            End Try

            ' Year, month, day, hour and minute are joined with no separators or zero padding, so
            ' the length of this stamp varies.
            Dim datetime As String = Date.Now.Year & Date.Now.Month & Date.Now.Day & Date.Now.Hour & Date.Now.Minute
            Dim isccFileName As String

            If Not DalvoRixSS Then
                Try

                    ' In the mode where DalvoRixSS is False, the header is written once here.
                    ' GetPartInfo then appends a block for each part to this same file.
                    Using sw As StreamWriter = New StreamWriter(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName.Replace("stp", "iscc"), True)
                        sw.WriteLine("Solid Edge-Solid-CIM 3D Connection file")
                        sw.WriteLine(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName)
                        sw.WriteLine(datetime)

                    End Using

                Catch Expe As Exception

                    ' Inside a Catch, Err.Description holds the message of the caught exception.
                    MsgBox(Err.Description)
                    Exit Sub

                End Try
            End If
            ObjSEPropertySet = ObjSEDocument.Properties
            ' Same path the header was written to, so GetPartInfo appends its part blocks to that
            ' file.
            isccFileName = DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName.Replace("stp", "iscc")
            ' Holds the per-part DXF, STEP and .iscc files in DalvoRixSS mode, and is the folder
            ' handed to the connector in that mode.
            Dim jobFolder = DefaultDirectory & "\" & stepFileName.Replace(".stp", "")
            Try
                If documentFileName.Contains("asm") Then
                    objApp = SolidEdgeCommunity.AddIn.SolidEdgeAddIn.Instance.Application
                    ' The assembly is fetched again from the active document so that the walk
                    ' below starts from the assembly being exported.
                    objAsm = CType(objApp.ActiveDocument, SolidEdgeAssembly.AssemblyDocument)
                    objOccus = objAsm.Occurrences
                    ' The dialog made here stays open until OnTranslateCompleted or an error path
                    ' disposes of it; the callbacks and both tree walks write to it.
                    progressDlg = New ProgressDialog()
                    progressDlg.SetProgressBarMode(ProgressDialog.eProgressBarMode.indeterminated)
                    progressDlg.Show()
                    ' In the mode where DalvoRixSS is True, each sheet-metal part is exported to its
                    ' own files. MRU updates are suspended while the parts are opened and closed.
                    If DalvoRixSS Then
                        progressDlg.AddListBoxEntry("Looking for Sheet Metal Parts")
                        progressDlg.Update()
                        objApp.SuspendMRU()
                        ExportIndividualParts(CType(ObjSEDocument, SolidEdgeAssembly.AssemblyDocument), jobFolder, False)
                        objApp.ResumeMRU()
                    Else
                        ' Appends one block per visible part occurrence that passes the filters;
                        ' sub-assemblies are walked recursively.
                        GetPartInfo(CType(ObjSEDocument, SolidEdgeAssembly.AssemblyDocument), isccFileName, False)
                        progressDlg.AddListBoxEntry("Solid-Cim Files Created")
                        progressDlg.Update()
                    End If

                End If

            Catch ex As Exception

                ' The dialog is removed before the message so an aborted run does not leave it
                ' open.
                progressDlg.Dispose()
                MsgBox(Err.Description)
                Exit Sub
            End Try

            Try
                If (documentFileName.Contains("psm") OrElse documentFileName.Contains("par")) Then
                    ' A single sheet-metal document in DalvoRixSS mode: flat DXF, STEP and a
                    ' per-part connection file. Plain parts get none of these files in this mode.
                    If DalvoRixSS And ObjSEDocument.type = SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument Then

                        Dim lateralFace As SolidEdgeGeometry.Face = Nothing
                        Dim lateralEdge As SolidEdgeGeometry.Edge = Nothing
                        Dim lateralVertex As SolidEdgeGeometry.Vertex = Nothing

                        Dim objFlatPatternModels As FlatPatternModels = Nothing
                        Dim objFlatPatternModel As FlatPatternModel = Nothing
                        Dim objModels As Models = Nothing
                        Dim objModel As Model = Nothing
                        Dim SheetMetalDocument As SheetMetalDocument = Nothing
                        ' Flat pattern output for a single sheet-metal document: <job folder>\<job
                        ' name>.dxf.
                        Dim dxfFileName As String = DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName.Replace(".stp", "") & ".dxf"
                        SheetMetalDocument = TryCast(objApp.ActiveDocument, SheetMetalDocument)

                        ' Only a document with a flat pattern gets a DXF and STEP. The first flat
                        ' pattern is made active and its body shown before the DXF is written, and
                        ' the first design model is made active again afterwards.
                        If SheetMetalDocument.FlatPatternModels.Count > 0 Then

                            objFlatPatternModels = SheetMetalDocument.FlatPatternModels
                            objFlatPatternModel = objFlatPatternModels.Item(1)
                            objFlatPatternModel.MakeActive()
                            objFlatPatternModel.Body.Visible = True
                            If objFlatPatternModels.Count > 0 Then
                                objModels = SheetMetalDocument.Models
                                ' An earlier DXF of the same name is deleted before the new one is
                                ' written.
                                If System.IO.File.Exists(dxfFileName) Then
                                    System.IO.File.Delete(dxfFileName)
                                End If
                                objModels.SaveAsFlatDXFEx(dxfFileName, lateralFace, lateralEdge, lateralVertex, True)
                                If System.IO.File.Exists(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName) Then
                                    System.IO.File.Delete(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName)
                                End If
                                ' SaveAs to a .stp path writes the STEP file, using the translator
                                ' INI edited at the start of the command.
                                ObjSEDocument.SaveAs(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName)
                                objModel = objModels.Item(1)
                            End If
                            objModel = objModels.Item(1)
                            objModel.MakeActive()
                        End If
                        ' The connection file takes its name from the document's file name without
                        ' the extension, so "Bracket.psm" gives "Bracket.iscc" in the job folder.
                        Dim fileNameWO As String = System.IO.Path.GetFileNameWithoutExtension(ObjSEDocument.Name)
                        WriteSingleISCCFile(jobFolder & "\" & fileNameWO & ".iscc", fileNameWO, ObjSEDocument)
                    End If
                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                Exit Sub
            End Try
            ' The progress dialog is made here unless the assembly export already created one.
            If Not documentFileName.Contains("asm") Then
                progressDlg = New ProgressDialog()
                progressDlg.SetProgressBarMode(ProgressDialog.eProgressBarMode.indeterminated)
                progressDlg.Show()
                progressDlg.AddListBoxEntry("Solid-Cim Files Created")
                progressDlg.Update()
            End If

            ' TranslateComplete disposes of the dialog and, in DalvoRixSS mode, runs MoveFiles;
            ' the two list-box events forward connector messages to the dialog; the completion
            ' event has no effect.
            Dim connector As New ACADConnector()
            AddHandler connector.RunSCIMAsyncCompleted, AddressOf OnSCIMExportCompleted
            AddHandler connector.TranslateComplete, AddressOf OnTranslateCompleted
            AddHandler connector.ListboxUpdate, AddressOf OnListBoxUpdate
            AddHandler connector.ListboxClear, AddressOf OnListBoxClear
            ' The length unit of the document tells the connector whether to work in metric or
            ' imperial units.
            Dim UOM = GetUnitsSystem(ObjSEDocument)
            Try
                ' In DalvoRixSS mode STEP files come from the per-part steps above, so the whole
                ' document is saved as one STEP only in the other mode. A failure during this save
                ' is reported as stopped by the user.
                If Not DalvoRixSS Then
                    If (ObjSEDocument.type = 1 Or 4) Then
                        ObjSEDocument.SaveAs(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName)
                    Else
                        objAsm.SaveAs(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName)
                    End If
                End If
            Catch ex As Exception
                MsgBox("STP and Iscc process stopped by User", MsgBoxStyle.Exclamation)
                progressDlg.Dispose()
                Exit Sub
            End Try
            ' DalvoRixSS mode hands over the whole job folder with ExportFolder. The other mode
            ' hands over the single .stp path. MoveFiles runs from OnTranslateCompleted.
            If DalvoRixSS Then
                connector.RunSCIMinACADAsync(DefaultDirectory & "\" & stepFileName.Replace(".stp", ""), "", UOM, True, ExportFolder)
            Else
                connector.RunSCIMinACADAsync(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & stepFileName, "", UOM, False, "")
            End If


        ElseIf (control.CommandId = 1) Then

            Try
                ' Opens the job root in the shell; the literal is the same path DefaultDirectory
                ' starts with.
                Process.Start("C:\zalrelio_work\SE_SCIM")

            Catch ex As Exception
                MsgBox(Err.Description)
            End Try

        ElseIf (control.CommandId = 2) Then

            ' Makes sure custom properties Label1 to Label8 exist on the active document, then
            ' saves the properties and the document.
            Try

                objApp = SolidEdgeCommunity.AddIn.SolidEdgeAddIn.Instance.Application
                ObjSEDocument = CType(objApp.ActiveDocument, SolidEdgeFramework.SolidEdgeDocument)
                ObjSEPropertySet = ObjSEDocument.Properties
                ObjSEProperties = ObjSEPropertySet.Item("Custom")
                Try
                    ' An existing label is left as it is; Add runs only when its value is Nothing.
                    If ObjSEDocument.Properties("Custom").Item("Label1").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label1", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label2").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label2", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label3").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label3", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label4").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label4", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label5").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label5", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label6").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label6", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label7").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label7", "")
                    End If
                    If ObjSEDocument.Properties("Custom").Item("Label8").value IsNot Nothing Then

                    Else
                        ObjSEProperty = ObjSEProperties.Add("Label8", "")
                    End If
                    ' The property set is saved before the document so that the new labels are
                    ' written with it.
                    ObjSEPropertySet.Save()
                    ObjSEDocument.Save()
                Catch ex As Exception
                    ' When any lookup above throws, all eight labels are added here and saved; an
                    ' exception here goes to the outer Catch and its message is shown.
                    ObjSEProperty = ObjSEProperties.Add("Label1", "")
                    ObjSEProperty = ObjSEProperties.Add("Label2", "")
                    ObjSEProperty = ObjSEProperties.Add("Label3", "")
                    ObjSEProperty = ObjSEProperties.Add("Label4", "")
                    ObjSEProperty = ObjSEProperties.Add("Label5", "")
                    ObjSEProperty = ObjSEProperties.Add("Label6", "")
                    ObjSEProperty = ObjSEProperties.Add("Label7", "")
                    ObjSEProperty = ObjSEProperties.Add("Label8", "")
                    ObjSEPropertySet.Save()
                    ObjSEDocument.Save()
                End Try
                MsgBox("Addition Of Custom Labels Complete")



            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        ElseIf (control.CommandId = 3) Then
            Dim appinstance As SolidEdgeFramework.Application = SolidEdgeCommunity.AddIn.SolidEdgeAddIn.Instance.Application
            Try
                ' Late-bound call to the property dialog of the active document; any error, such
                ' as no open document, is ignored.
                appinstance.ActiveDocument.editproperties
            Catch ex As Exception
            End Try


        ElseIf (control.CommandId = 4) Then
            Try
                ' Property name to flag: True for names from the Custom set, False for names from
                ' SummaryInformation. The first set that supplies a name decides its flag.
                Dim PropertySetDict As New Dictionary(Of String, Boolean)
                objApp = SolidEdgeCommunity.AddIn.SolidEdgeAddIn.Instance.Application
                ObjSEDocument = CType(objApp.ActiveDocument, SolidEdgeFramework.SolidEdgeDocument)
                If ObjSEDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument Then
                    objAsm = CType(objApp.ActiveDocument, SolidEdgeAssembly.AssemblyDocument)
                    ' Assemblies are scanned recursively through every occurrence; part and
                    ' sheet-metal documents are read directly below.
                    GetAssemblyProperties(objAsm, PropertySetDict)
                ElseIf ObjSEDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igPartDocument Then
                    ObjSEPropertySet = ObjSEDocument.Properties
                    If ObjSEPropertySet IsNot Nothing Then
                        For Each propertySet As SolidEdgeFramework.Properties In ObjSEPropertySet
                            ' Set names are compared in upper case, but property names are stored
                            ' as given, so "Label1" and "LABEL1" become separate keys;
                            ' GenerateSettingsXML removes such case duplicates.
                            If propertySet.Name.ToUpper = "CUSTOM" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, True)
                                    End If

                                Next
                            ElseIf propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, False)
                                    End If

                                Next
                            End If
                        Next
                    End If
                ElseIf ObjSEDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument Then
                    ObjSEPropertySet = ObjSEDocument.Properties
                    If ObjSEPropertySet IsNot Nothing Then
                        For Each propertySet As SolidEdgeFramework.Properties In ObjSEPropertySet
                            If propertySet.Name.ToUpper = "CUSTOM" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, True)
                                    End If

                                Next
                            ElseIf propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, False)
                                    End If

                                Next
                            End If
                        Next
                    End If
                End If
                ' The names are written into the existing settings file before the settings
                ' program is started, so the program can offer them for mapping.
                GenerateSettingsXML(PropertySetDict)
                System.Diagnostics.Process.Start(SolidCIMSettingsEXE)
            Catch ex As Exception
                MsgBox(Err.Description)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Reads a value from the user registry and allows the running version only up to the maximum
    ''' major version tied to that value. A missing or unknown value returns False.
    ''' </summary>
    Private Function CheckSoftwareVersion() As Boolean
        Dim PartFilteringKey As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ApplicationGUID", "")
        Dim BaseVer As String = ""
        Dim CurrentVer As String = ""
        ' This runs outside the Try, so a version with no dot throws to the caller.
        CurrentVer = objApp.Version
        BaseVer = CurrentVer.Substring(0, CurrentVer.IndexOf("."))
        Try
            Select Case PartFilteringKey
                Case "b58019c2-f589-4239-9604-1059ebdbf5b4"
                    ' For example, major version "225" with the first listed value gives 225 <=
                    ' 226, so the check passes.
                    If CInt(BaseVer) <= 226 Then
                        Return True
                    Else
                        Return False
                    End If
                Case "bb19aee3-5136-42d4-857a-5610cf341489"
                    If CInt(BaseVer) <= 225 Then
                        Return True
                    Else
                        Return False
                    End If
                Case "b4671b0f-98b6-4c37-a5d8-ad3477620fc0"
                    If CInt(BaseVer) <= 224 Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        Catch Exception As Exception
            ' Reached when CInt cannot convert BaseVer; after the message the function returns its
            ' default, False.
            MsgBox("There was an issue starting Solid-CIM. Please Contact Technical Support with the below information if this continues." & vbCr & vbCr & "Base Version: " & BaseVer & vbCr & "Current Version: " & CurrentVer)
        End Try
    End Function

    ''' <summary>
    ''' The outcome of the asynchronous run is not used; the cleanup happens in
    ''' OnTranslateCompleted.
    ''' </summary>
    Private Sub OnSCIMExportCompleted(ByVal result As Boolean)
        If result Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' The connector may raise this on another thread, so the dialog is disposed through Invoke
    ''' when needed. MoveFiles then runs on the calling thread, and only in DalvoRixSS mode.
    ''' </summary>
    Private Sub OnTranslateCompleted(ByVal result As Boolean)

        If (progressDlg.InvokeRequired) Then
            progressDlg.Invoke(Sub() progressDlg.Dispose)
        Else
            progressDlg.Dispose()
        End If
        If DalvoRixSS Then
            MoveFiles(DefaultDirectory & "\" & stepFileName.Replace(".stp", ""), ExportFolder)
        End If

    End Sub

    ''' <summary>
    ''' Only distance unit code 17 maps to Metric; every other distance unit maps to Imperial.
    ''' </summary>
    Private Function GetUnitsSystem(ByVal ObjSEDocument As SolidEdgeFramework.SolidEdgeDocument) As ACADConnector.UnitType_e
        Dim uom As SolidEdgeFramework.UnitsOfMeasure = ObjSEDocument.UnitsOfMeasure
        Dim lengthUnit As SolidEdgeFramework.UnitOfMeasure = uom.Item(SolidEdgeConstants.UnitTypeConstants.igUnitDistance)
        If lengthUnit.Units = 17 Then
            Return ACADConnector.UnitType_e.Metric
        Else
            Return ACADConnector.UnitType_e.Imperial
        End If
    End Function

    ''' <summary>
    ''' If Settings.xml is missing, the defaults stay: DalvoRixSS False, no filters, PropertyMapping
    ''' Nothing, and an empty TextBlockFields. The writers rely on TextBlockFields not being
    ''' Nothing.
    ''' </summary>
    Private Sub ReadSCIMSettings()
        Dim SettingsFile As String = AppSettingsFolder & "Settings.scim"
        Dim SCIMText As String = ""
        Dim SCIMSettings As New SCIMSettings
        Dim SettingsSerializer As New SettingsSerializer
        ' A new empty list on every call, so the writers can read Count even when no settings file
        ' exists.
        TextBlockFields = New List(Of String)
        If IO.File.Exists(AppSettingsFolder & "Settings.xml") Then
            SCIMSettings = SettingsSerializer.DeserializeConfiguration(AppSettingsFolder & "Settings.xml")
            SecondShift = SCIMSettings.SecondShift
            ExportFolder = SCIMSettings.ExportFolder
            PartRecognition = SCIMSettings.PartRecognition
            PartFilters = SCIMSettings.PartFilters
            PropertyMapping = SCIMSettings.PropertyMapping
            For Each PartPropertyMapping As PartPropertyMapping In PropertyMapping
                ' A mapping with a blank part property takes the name of its chosen field, so the
                ' writers need only look up PartProperty; a blank PartProperty with field
                ' "Material" becomes "Material".
                If Not PartPropertyMapping.CBF Is Nothing Then
                    If PartPropertyMapping.PartProperty = "" And PartPropertyMapping.CBF.Name <> "" Then
                        PartPropertyMapping.PartProperty = PartPropertyMapping.CBF.Name
                    End If
                End If
            Next
            ' This is the only place DalvoRixSS is set; it is never reset to False. The five
            ' text-block fields are loaded only in this mode.
            If SecondShift.ToUpper = "SB" Then
                DalvoRixSS = True
                TextBlockFields.Add(SCIMSettings.TextBlockField1)
                TextBlockFields.Add(SCIMSettings.TextBlockField2)
                TextBlockFields.Add(SCIMSettings.TextBlockField3)
                TextBlockFields.Add(SCIMSettings.TextBlockField4)
                TextBlockFields.Add(SCIMSettings.TextBlockField5)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the Properties list in the existing settings file with the names found in the
    ''' documents plus PART NAME and MATERIAL; nothing is written when the file is missing. Names
    ''' such as "Label1", "LABEL1" and "Title" give Label1, Title, PART NAME, MATERIAL.
    ''' </summary>
    Private Sub GenerateSettingsXML(PropertySetDict As Dictionary(Of String, Boolean))

        Dim SCIMSettings As New SCIMSettings
        Dim SettingsSerializer As New SettingsSerializer
        Dim ComboBoxFieldCol As New ObservableCollection(Of ComboBoxField)
        If IO.File.Exists(AppSettingsFolder & "Settings.xml") Then
            SCIMSettings = SettingsSerializer.DeserializeConfiguration(AppSettingsFolder & "Settings.xml")
            For Each prop In PropertySetDict
                Dim CBF As New ComboBoxField
                CBF.Name = prop.Key
                ' Duplicates are found without regard to case, and the first spelling seen is
                ' kept.
                If Not ComboBoxFieldCol.Where(Function(n) n.Name.ToUpper = CBF.Name.ToUpper).Any Then
                    ComboBoxFieldCol.Add(CBF)
                End If
            Next
            If Not ComboBoxFieldCol.Where(Function(n) n.Name.ToUpper = "PART NAME").Any Then
                Dim CBF As New ComboBoxField
                CBF.Name = "PART NAME"
                ComboBoxFieldCol.Add(CBF)
            End If
            If Not ComboBoxFieldCol.Where(Function(n) n.Name.ToUpper = "MATERIAL").Any Then
                Dim CBF As New ComboBoxField
                CBF.Name = "MATERIAL"
                ComboBoxFieldCol.Add(CBF)
            End If


            ' The list replaces the stored Properties; entries from earlier runs are not merged
            ' in.
            SCIMSettings.Properties = ComboBoxFieldCol
            SettingsSerializer.SerializeConfiguration(AppSettingsFolder & "Settings.xml", SCIMSettings)


        End If

    End Sub
    ''' <summary>
    ''' Opens the file through the given Documents collection and returns it typed as a
    ''' SolidEdgeDocument.
    ''' </summary>
    Private Shared Function OpenSolidEdgeDocument(ByVal documents As SolidEdgeFramework.Documents, ByVal path As String) As SolidEdgeFramework.SolidEdgeDocument

        ' Open the document.
        Return CType(documents.Open(path), SolidEdgeFramework.SolidEdgeDocument)

    End Function

    ''' <summary>
    ''' Walks the assembly tree for DalvoRixSS mode. Each sheet-metal occurrence with a flat pattern
    ''' that passes the filters gets a DXF, a STEP and its own .iscc in OutputDirectory.
    ''' Sub-assemblies are handled by recursion and closed afterwards; plain part documents are
    ''' skipped.
    ''' </summary>
    Private Function ExportIndividualParts(ByVal objAssemblyDocument As SolidEdgeAssembly.AssemblyDocument, ByVal OutputDirectory As String, Optional ByVal FromSubAssembly As Boolean = False) As Microsoft.VisualBasic.Collection
        Dim objOccu As SolidEdgeAssembly.Occurrence = Nothing
        Dim objOccus As SolidEdgeAssembly.Occurrences = Nothing
        Dim objDocuments As SolidEdgeFramework.Documents = objApp.Documents
        Dim objSheetMetalDocument As SolidEdgePart.SheetMetalDocument = Nothing
        Dim LateralFace As SolidEdgeGeometry.Face = Nothing
        Dim LateralEdge As SolidEdgeGeometry.Edge = Nothing
        Dim LateralVertex As SolidEdgeGeometry.Vertex = Nothing


        Dim objFlatPatternModels As SolidEdgePart.FlatPatternModels = Nothing
        Dim objFlatPatternModel As SolidEdgePart.FlatPatternModel = Nothing
        Dim objModels As SolidEdgePart.Models = Nothing
        Dim SaveToFile As String = ""
        Dim PartName As String
        Dim PartDocument As SolidEdgeFramework.SolidEdgeDocument
        Dim iCount As Integer = 0
        Dim sPartNamenew As String = ""

        Dim blnPartProcessed As Boolean = False
        Dim ISCCFileColl As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        Dim ISCCFileColl1 As Microsoft.VisualBasic.Collection
        Dim objSubOccurrences As SolidEdgeAssembly.SubOccurrences = Nothing
        Dim objSubOccurrence As SolidEdgeAssembly.SubOccurrence = Nothing
        ' Alerts are turned off so the opening and closing of documents below does not stop for
        ' prompts.
        objApp.DisplayAlerts = False

        objOccus = objAssemblyDocument.Occurrences

        For x = 1 To objOccus.Count
            blnPartProcessed = False
            objOccu = objOccus.Item(x)


            ' Open the part document.
            PartDocument = CType(objOccu.OccurrenceDocument, SolidEdgeFramework.SolidEdgeDocument)

            If PartDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument Then
                objSheetMetalDocument = CType(PartDocument, SolidEdgePart.SheetMetalDocument)
                If objSheetMetalDocument.FlatPatternModels.Count > 0 Then

                    ' An occurrence name such as "Bracket.psm:1" gives "Bracket.psm" before the
                    ' colon, then "Bracket" without the extension.
                    PartName = System.IO.Path.GetFileNameWithoutExtension(objOccu.Name.Substring(0, objOccu.Name.IndexOf(":")))
                    ' The check uses the base name, so with PartRecognition on, the second
                    ' "Bracket" occurrence only increases its count.
                    If Not PartRecognitionDictionary.ContainsKey(PartName) Then
                        If CheckPartFilters(PartDocument, PartName) Then
                            progressDlg.AddListBoxEntry("Creating Flat DXF for part: " & PartName)
                            progressDlg.Update()
                            objFlatPatternModels = objSheetMetalDocument.FlatPatternModels
                            objFlatPatternModel = objFlatPatternModels.Item(1)
                            objFlatPatternModel.MakeActive()
                            objFlatPatternModel.Body.Visible = True
                            objModels = objSheetMetalDocument.Models
                            iCount = 1

                            sPartNamenew = PartName
                            ' Finds a free file name: if Bracket.dxf exists it tries Bracket_1,
                            ' then Bracket_2, and so on, so a part exported again is not
                            ' overwritten.
                            While Not (System.IO.File.Exists(OutputDirectory & "\" & sPartNamenew & ".dxf") = False)

                                sPartNamenew = PartName & "_" & CStr(iCount)
                                iCount = iCount + 1
                            End While
                            PartName = sPartNamenew
                            SaveToFile = OutputDirectory & "\" & PartName & ".dxf"
                            Try
                                objModels.SaveAsFlatDXFEx(SaveToFile, LateralFace, LateralEdge, LateralVertex, True)
                                ' Write access is requested for the part before SaveAs writes the
                                ' STEP export.
                                PartDocument.SeekWriteAccess(True)
                                PartDocument.SaveAs(OutputDirectory & "\" & PartName & ".stp")
                                WriteSingleISCCFile(OutputDirectory & "\" & PartName & ".iscc", PartName, PartDocument)
                                blnPartProcessed = True
                                ' Parts are recorded only with PartRecognition on; otherwise the
                                ' dictionary stays empty and every occurrence is written under its
                                ' own suffix.
                                If PartRecognition Then
                                    PartRecognitionDictionary.Add(PartName, 1)
                                End If
                            Catch ex As Exception
                                progressDlg.AddListBoxEntry("Unable to Create Flat DXF/Step File for Part: " & PartName)
                                progressDlg.Update()
                            End Try
                        End If
                    Else
                        ' Raises the count of a part seen before, for example from 1 to 2; nothing
                        ' new is exported for it.
                        blnPartProcessed = True
                        Dim Quantity As Integer = PartRecognitionDictionary.Item(PartName)
                        PartRecognitionDictionary.Remove(PartName)
                        PartRecognitionDictionary.Add(PartName, Quantity + 1)

                    End If

                End If
                ' Every sheet-metal document reached here is closed without saving, including ones
                ' skipped by the filters.
                objSheetMetalDocument.Close(False)
            ElseIf PartDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument Then
                Try
                    objAssemblyDocument = CType(PartDocument, SolidEdgeAssembly.AssemblyDocument)
                    ' The sub-assembly shares OutputDirectory, so all parts of the tree end up in
                    ' one job folder.
                    ISCCFileColl1 = ExportIndividualParts(objAssemblyDocument, OutputDirectory, True)
                    objAssemblyDocument.Close()
                Catch ex As Exception
                    progressDlg.AddListBoxEntry("Unable to Open Part: " & objOccu.Name)
                    progressDlg.Update()
                End Try
            End If
        Next
        Return ISCCFileColl
    End Function

    ''' <summary>
    ''' Returns whether a part should be exported. Exclude filters return False on their first match
    ''' and include filters return True on their first match, in list order. A part BRK1 of STEEL
    ''' passes with [include MATERIAL=STEEL, exclude PART NAME=BRK*] but fails with the order
    ''' reversed.
    ''' </summary>
    Private Function CheckPartFilters(SEDocument As SolidEdgeFramework.SolidEdgeDocument, PartName As String) As Boolean
        Dim documentPropertySets As SolidEdgeFramework.PropertySets = Nothing
        ' Material is read before the filter check, so a document without this property set fails
        ' even when no filters exist.
        Dim Material As String = SEDocument.Properties("MechanicalModeling").Item("Material").value
        Dim PartProperties As New Dictionary(Of String, String)
        Dim Include As Boolean = True
        Dim Value As String = ""
        Dim filterPattern As String = ""
        Dim SplitString() As String


        If Not PartFilters Is Nothing Then
            If PartFilters.Count > 0 Then

                documentPropertySets = SEDocument.Properties
                ' PART NAME and MATERIAL go in first, so a document property with one of those
                ' names cannot replace them.
                PartProperties.Add("PART NAME", PartName)
                PartProperties.Add("MATERIAL", Material)
                If documentPropertySets IsNot Nothing Then
                    For Each propertySet As SolidEdgeFramework.Properties In documentPropertySets
                        If propertySet.Name.ToUpper = "CUSTOM" Or propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                            For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                If Not PartProperties.ContainsKey(documentProperty.Name.ToUpper) Then
                                    ' Names are stored in upper case for lookups without regard to
                                    ' case; the first set to supply a name keeps it.
                                    PartProperties.Add(documentProperty.Name.ToUpper, documentProperty.Value)
                                End If

                            Next
                        End If
                    Next
                End If

                For Each Filter As PartFiltering In PartFilters
                    If Not Filter.Include Then
                        If PartProperties.ContainsKey(Filter.CBF.Name.ToUpper) Then


                            ' The filter field name and the part value are both upper-cased, so a
                            ' comparison never depends on case.
                            Value = (PartProperties.Item(Filter.CBF.Name.ToUpper)).ToUpper

                            If Filter.Value.Contains(",") Then
                                SplitString = Filter.Value.Split(",")
                                For Each Val As String In SplitString
                                    filterPattern = Val
                                    filterPattern = filterPattern.ToUpper
                                    ' Only one space is stripped: from the front if there is one,
                                    ' otherwise from the end; " STEEL " becomes "STEEL ".
                                    If filterPattern.StartsWith(" ") Then
                                        filterPattern = filterPattern.Substring(1)
                                    ElseIf filterPattern.EndsWith(" ") Then
                                        filterPattern = filterPattern.Substring(0, filterPattern.Length - 1)
                                    End If
                                    ' In a comma list only a trailing * works as a wildcard,
                                    ' giving a prefix match: "BRK*" matches "BRK-100". Any other
                                    ' item must equal the whole value.
                                    If filterPattern.EndsWith("*") Then
                                        filterPattern = filterPattern.Substring(0, filterPattern.IndexOf("*")).ToUpper()
                                        If Value.StartsWith(filterPattern) Then
                                            Return False
                                        End If
                                    Else
                                        If filterPattern = Value Then
                                            Return False
                                        End If
                                    End If
                                Next

                            ElseIf Filter.Value.Contains("*") Then
                                ' "*PLATE*" keeps the text between the first and the last
                                ' character, "PLATE", and matches any value containing it; "*X"
                                ' matches the end and "X*" the start of the value.
                                If Filter.Value.StartsWith("*") And Filter.Value.EndsWith("*") Then
                                    'apply logic to front and back part
                                    filterPattern = Filter.Value.Substring(1, Filter.Value.LastIndexOf("*") - 1).ToUpper()
                                    If Value.Contains(filterPattern) Then
                                        Return False
                                    End If
                                ElseIf Filter.Value.StartsWith("*") Then
                                    filterPattern = Filter.Value.Substring(1).ToUpper()
                                    If Value.EndsWith(filterPattern) Then
                                        Return False
                                    End If
                                ElseIf Filter.Value.EndsWith("*") Then
                                    filterPattern = Filter.Value.Substring(0, Filter.Value.IndexOf("*")).ToUpper()
                                    If Value.StartsWith(filterPattern) Then
                                        Return False
                                    End If
                                End If
                            Else
                                filterPattern = Filter.Value.ToUpper()
                                If filterPattern = Value Then
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        ' Once any include filter is seen the default becomes reject, so the part
                        ' passes only if an include filter matches.
                        Include = False
                        If PartProperties.ContainsKey(Filter.CBF.Name.ToUpper) Then
                            Value = (PartProperties.Item(Filter.CBF.Name.ToUpper)).ToUpper
                            ' For include filters a * counts only as a trailing prefix wildcard; a
                            ' value with a * elsewhere matches nothing.
                            If Filter.Value.Contains("*") Then
                                If Filter.Value.EndsWith("*") Then
                                    filterPattern = Filter.Value.Substring(0, Filter.Value.IndexOf("*")).ToUpper()
                                    If Value.StartsWith(filterPattern) Then
                                        Return True
                                    End If
                                End If
                            ElseIf Filter.Value.Contains(",") Then
                                SplitString = Filter.Value.Split(",")
                                For Each Val As String In SplitString
                                    filterPattern = Val
                                    filterPattern = filterPattern.ToUpper
                                    If filterPattern.StartsWith(" ") Then
                                        filterPattern = filterPattern.Substring(1)
                                    ElseIf filterPattern.EndsWith(" ") Then
                                        filterPattern = filterPattern.Substring(0, filterPattern.Length - 1)
                                    End If
                                    If filterPattern = Value Then
                                        Return True
                                    End If
                                Next

                            Else
                                filterPattern = Filter.Value.ToUpper()
                                If filterPattern = Value Then
                                    Return True
                                End If
                            End If
                        End If


                    End If
                Next
            End If
        End If
        ' True when there were no filters, or only exclude filters that did not match; False when
        ' include filters existed and none matched.
        If Include Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds property names from every part and sheet-metal document in the tree to the shared
    ''' dictionary, recursing into sub-assemblies. An error on one occurrence is swallowed, so the
    ''' scan moves on to the next one.
    ''' </summary>
    Private Sub GetAssemblyProperties(objAssemblyDocument As SolidEdgeAssembly.AssemblyDocument, ByRef PropertySetDict As Dictionary(Of String, Boolean))
        Dim objOccu As SolidEdgeAssembly.Occurrence = Nothing
        Dim objOccus As SolidEdgeAssembly.Occurrences = Nothing
        Dim objDocuments As SolidEdgeFramework.Documents = objApp.Documents
        Dim objSheetMetalDocument As SolidEdgePart.SheetMetalDocument = Nothing
        Dim PartDocument As SolidEdgeFramework.SolidEdgeDocument

        Dim objSubOccurrences As SolidEdgeAssembly.SubOccurrences = Nothing
        Dim objSubOccurrence As SolidEdgeAssembly.SubOccurrence = Nothing
        objApp.DisplayAlerts = False
        objOccus = objAssemblyDocument.Occurrences

        For x = 1 To objOccus.Count
            Try
                objOccu = objOccus.Item(x)
                PartDocument = CType(objOccu.OccurrenceDocument, SolidEdgeFramework.SolidEdgeDocument)

                If PartDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igSheetMetalDocument Then
                    objSheetMetalDocument = CType(PartDocument, SolidEdgePart.SheetMetalDocument)
                    ObjSEPropertySet = objSheetMetalDocument.Properties
                    If ObjSEPropertySet IsNot Nothing Then
                        For Each propertySet As SolidEdgeFramework.Properties In ObjSEPropertySet
                            If propertySet.Name.ToUpper = "CUSTOM" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, True)
                                    End If

                                Next
                            ElseIf propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet

                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, False)
                                    End If

                                Next
                            End If
                        Next
                    End If

                ElseIf PartDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igPartDocument Then
                    ObjSEPropertySet = PartDocument.Properties
                    If ObjSEPropertySet IsNot Nothing Then
                        For Each propertySet As SolidEdgeFramework.Properties In ObjSEPropertySet
                            If propertySet.Name.ToUpper = "CUSTOM" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, True)
                                    End If

                                Next
                            ElseIf propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                                For Each documentProperty As SolidEdgeFramework.Property In propertySet
                                    If Not PropertySetDict.ContainsKey(documentProperty.Name) Then
                                        PropertySetDict.Add(documentProperty.Name, False)
                                    End If

                                Next
                            End If
                        Next
                    End If
                ElseIf PartDocument.Type = SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument Then
                    objAssemblyDocument = CType(PartDocument, SolidEdgeAssembly.AssemblyDocument)
                    GetAssemblyProperties(objAssemblyDocument, PropertySetDict)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Writes a new per-part connection file: header (title, STEP path, time stamp), then name, a
    ''' blank line, "0", material, sixteen label lines and one line per text-block template. The
    ''' STEP path points to &lt;part name&gt;.stp in the job folder, where ExportIndividualParts
    ''' saves it.
    ''' </summary>
    Private Sub WriteSingleISCCFile(Filename As String, PartName As String, SEDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim Material As String = SEDocument.Properties("MechanicalModeling").Item("Material").value
        Dim rawDatabuffer As New StringBuilder
        Dim datetime As String = Date.Now.Year & Date.Now.Month & Date.Now.Day & Date.Now.Hour & Date.Now.Minute
        Dim NewLabelText As List(Of String)
        Dim totalLabels As Integer = 16
        Dim currentLabel As Integer = -1

        Using sw As StreamWriter = New StreamWriter(Filename, True)
            sw.WriteLine("Solid Edge-Solid-CIM 3D Connection file")
            sw.WriteLine(DefaultDirectory & "\" & stepFileName.Replace(".stp", "") & "\" & PartName & ".stp")
            sw.WriteLine(datetime)
            sw.WriteLine(PartName)
            sw.WriteLine("")
            sw.WriteLine("0")
            sw.WriteLine(Material)

        End Using
        Dim documentPropertySets As SolidEdgeFramework.PropertySets = Nothing
        Dim PartProperties As New Dictionary(Of String, String)
        Dim Value As String = ""
        documentPropertySets = SEDocument.Properties
        PartProperties.Add("PART NAME", PartName)
        PartProperties.Add("MATERIAL", Material)
        ' The mapping branch runs when a mapping exists and either the mapping or the text block
        ' has entries. Otherwise the labels come from custom properties named LABELn or "LABEL n".
        If Not PropertyMapping Is Nothing AndAlso (PropertyMapping.Count > 0 Or TextBlockFields.Count > 0) Then
            NewLabelText = New List(Of String)
            ' Sixteen empty slots first, so the block always has sixteen label lines whichever
            ' slots are mapped.
            For i As Integer = 1 To totalLabels
                NewLabelText.Add("")
            Next
            For Each propertySet As SolidEdgeFramework.Properties In documentPropertySets
                If propertySet.Name.ToUpper = "CUSTOM" Or propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                    For Each documentProperty As SolidEdgeFramework.Property In propertySet
                        If Not PartProperties.ContainsKey(documentProperty.Name.ToUpper) Then
                            PartProperties.Add(documentProperty.Name.ToUpper, documentProperty.Value)
                        End If
                    Next
                End If
            Next

            ' When two mappings target the same slot, the later one wins.
            For Each PropertyMap In PropertyMapping
                If PartProperties.ContainsKey(PropertyMap.PartProperty.ToUpper) Then
                    Value = (PartProperties.Item(PropertyMap.PartProperty.ToUpper))
                    ' BraviNorProperty must read "Label n" with n from 1 to 16; "Label 3" fills
                    ' slot index 2. A mapping whose part property is missing leaves its slot
                    ' empty.
                    currentLabel = CInt(PropertyMap.BraviNorProperty.Replace("Label ", ""))
                    NewLabelText.Item(currentLabel - 1) = Value
                Else
                    Value = ""
                End If


            Next

            For Each LabelText In NewLabelText
                rawDatabuffer.AppendLine(LabelText)
            Next
        Else
            ' Only the Custom set is read here, so text-block placeholders can then use PART NAME,
            ' MATERIAL and custom properties only.
            For Each propertySet As SolidEdgeFramework.Properties In documentPropertySets
                If propertySet.Name.ToUpper = "CUSTOM" Then
                    For Each documentProperty As SolidEdgeFramework.Property In propertySet
                        If Not PartProperties.ContainsKey(documentProperty.Name.ToUpper) Then
                            PartProperties.Add(documentProperty.Name.ToUpper, documentProperty.Value)
                        End If
                    Next
                End If
            Next
            For Lab = 1 To totalLabels
                ' Both spellings are accepted: "LABEL3" is tried before "LABEL 3", and a missing
                ' label gives an empty line so the count stays at sixteen.
                If PartProperties.ContainsKey("LABEL" + Lab.ToString()) Then
                    Value = (PartProperties.Item("LABEL" + Lab.ToString()))

                ElseIf PartProperties.ContainsKey("LABEL " + Lab.ToString()) Then
                    Value = (PartProperties.Item("LABEL " + Lab.ToString()))
                Else
                    Value = ""
                End If
                rawDatabuffer.AppendLine(Value)

            Next
        End If
        Dim NewTextBlock As New List(Of String)
        If TextBlockFields.Count > 0 Then
            For Each TextBlockEntry In TextBlockFields
                Dim OriText As String = TextBlockEntry
                ' Each pass takes the first <Name>, replaces every copy of it with the property
                ' value or with nothing, and repeats. With Project=A12 and no QTY property, "Job
                ' <Project> qty <QTY>" becomes "Job A12 qty ".
                While TextBlockEntry.Contains("<") And TextBlockEntry.Contains(">")
                    If TextBlockEntry.Contains("<") And TextBlockEntry.Contains(">") Then
                        Dim index1 As Integer = TextBlockEntry.IndexOf("<")
                        Dim index2 As Integer = TextBlockEntry.IndexOf(">")
                        Dim PropNameOri = TextBlockEntry.Substring(index1 + 1, index2 - index1 - 1)
                        If PartProperties.ContainsKey(PropNameOri.ToUpper) Then
                            TextBlockEntry = TextBlockEntry.Replace("<" & PropNameOri & ">", PartProperties.Item(PropNameOri.ToUpper))
                        Else
                            TextBlockEntry = TextBlockEntry.Replace("<" & PropNameOri & ">", "")
                        End If
                    End If
                End While
                rawDatabuffer.AppendLine(TextBlockEntry)
            Next
        End If
        ' The body is appended after the header that the Using block wrote.
        File.AppendAllText(Filename, rawDatabuffer.ToString())
        rawDatabuffer.Clear()

    End Sub

    ''' <summary>
    ''' Runs after translation in the mode where DalvoRixSS is True. It moves the SCIM output into
    ''' ExportFolder\&lt;job&gt;, merges every CSV into &lt;job&gt;.csv, and leaves only files
    ''' directly in the job folder.
    ''' </summary>
    Private Sub MoveFiles(DefaultDirectory As String, ExportFolder As String)
        ' The parameters hide the fields of the same names: DefaultDirectory here is the job
        ' folder passed in, and its last segment, such as "Bracket", names the destination folder
        ' and the merged CSV.
        Dim sw As StreamWriter
        Dim CurrentSCIMdir As String = DefaultDirectory & "\SCIM"
        Dim JobFolderName As String = System.IO.Path.GetFileName(DefaultDirectory)
        Dim PartDir As String = ""
        Dim fileMovePending As Boolean = True
        Dim fileMoveAttempts As Integer = 0
        Dim fileMoveAttemptsTotal As Integer = 5
        ' Points at the destination; it is listed only after the SCIM folder has been moved there.
        Dim dir As New System.IO.DirectoryInfo(ExportFolder & "\" & JobFolderName)

        ' CSVs already in the destination are deleted first, so the merge below reads only the
        ' files of this run.
        If IO.Directory.Exists(CurrentSCIMdir) Then
            If IO.Directory.Exists(ExportFolder & "\" & JobFolderName) Then
                Dim files() As System.IO.FileInfo
                files = dir.GetFiles("*.csv", System.IO.SearchOption.AllDirectories)
                For Each file As System.IO.FileInfo In files
                    file.Delete()
                Next
            End If

            ' With overwrite, the SCIM folder is merged into an existing destination and replaces
            ' files of the same name.
            My.Computer.FileSystem.MoveDirectory(CurrentSCIMdir, ExportFolder & "\" & JobFolderName, overwrite:=True)
        Else
            MsgBox("Could not find export folder" & vbCr & CurrentSCIMdir, MsgBoxStyle.Exclamation, "Unable to Find Files")
        End If
        Dim csvFiles() As System.IO.FileInfo
        Dim dwgFiles() As System.IO.FileInfo
        ' Both lists include subfolders, because the translated output may sit below the job
        ' folder.
        csvFiles = dir.GetFiles("*.csv", System.IO.SearchOption.AllDirectories)
        dwgFiles = dir.GetFiles("*.dwg", System.IO.SearchOption.AllDirectories)

        Dim DestinationFullPath As String = ExportFolder & "\" & JobFolderName
        For Each file As System.IO.FileInfo In dwgFiles
            fileMovePending = True
            fileMoveAttempts = 0
            ' fileMovePending stays True while a move still has to be tried. Each failure waits
            ' 500 ms, for up to 5 tries, about 2.5 s per drawing. If it is still True after the
            ' loop, every try failed.
            While fileMovePending And fileMoveAttempts < fileMoveAttemptsTotal
                Try
                    fileMovePending = False
                    ' A drawing already at the top of the job folder is skipped; paths are
                    ' compared without regard to case.
                    If file.DirectoryName.ToUpper <> DestinationFullPath.ToUpper Then
                        My.Computer.FileSystem.MoveFile(file.FullName, DestinationFullPath & "\" & file.Name, overwrite:=True)
                    End If

                Catch ex As Exception
                    fileMovePending = True
                    fileMoveAttempts += 1
                    System.Threading.Thread.Sleep(500)
                End Try
            End While

            If fileMovePending Then
                MsgBox("Could not move Solid-CIM drawings." & vbCr & "From: " & file.FullName & vbCr & vbCr & "To: " & ExportFolder & "\" & JobFolderName & "\" & file.Name, MsgBoxStyle.Exclamation, "Unable to Move Files")
            End If

        Next
        If IO.File.Exists(ExportFolder & "\" & JobFolderName & "\" & JobFolderName & ".csv") Then
            IO.File.Delete(ExportFolder & "\" & JobFolderName & "\" & JobFolderName & ".csv")
        End If
        ' Writes one combined CSV. In each line, the folder part of the quoted path in the first
        ' field is replaced by the destination folder: "X:\Work\SCIM\Parts\Bracket.dwg" becomes
        ' "<ExportFolder>\Bracket\Bracket.dwg".
        Using finalStreamWriter As New StreamWriter(ExportFolder & "\" & JobFolderName & "\" & JobFolderName & ".csv", False)


            Dim CSVInfo As System.IO.FileInfo

            Dim csvLine As String = ""
            Dim SplitString() As String
            Dim NewStr As String = ""

            For Each CSVInfo In csvFiles
                Using CSVReader As New StreamReader(CSVInfo.FullName)
                    ' Without part recognition the old folder is replaced anywhere in the line.
                    ' With it, only the first field is rewritten and the count is applied.
                    If PartRecognition = False Then
                        Do While Not CSVReader.EndOfStream
                            csvLine = CSVReader.ReadLine()
                            PartDir = csvLine.Split(",")(0).Replace(Chr(34), "")
                            PartDir = System.IO.Path.GetDirectoryName(PartDir)
                            csvLine = csvLine.Replace(PartDir, ExportFolder & "\" & JobFolderName)
                            finalStreamWriter.WriteLine(csvLine)
                            csvLine = ""
                        Loop
                    Else
                        Do While Not CSVReader.EndOfStream
                            csvLine = CSVReader.ReadLine()
                            SplitString = csvLine.Split(",")
                            PartDir = SplitString(0).Replace(Chr(34), "")
                            PartDir = System.IO.Path.GetDirectoryName(PartDir)
                            SplitString(0) = SplitString(0).Replace(PartDir, ExportFolder & "\" & JobFolderName)
                            ' Column 12 holds the part name used as the key, and column 2 takes
                            ' its count, so three "Bracket" occurrences put 3 in column 2.
                            If PartRecognitionDictionary.ContainsKey(SplitString(12)) Then
                                SplitString(2) = PartRecognitionDictionary.Item(SplitString(12))
                            End If
                            csvLine = ""
                            For i = 0 To SplitString.Count - 1
                                If Not i = SplitString.Count - 1 Then
                                    csvLine = csvLine & SplitString(i) & ","
                                Else
                                    csvLine = csvLine & SplitString(i)
                                End If

                            Next
                            finalStreamWriter.WriteLine(csvLine)
                            csvLine = ""

                        Loop
                    End If
                    CSVReader.Close()
                End Using
                ' Each source CSV is deleted once its lines are in the combined file.
                IO.File.Delete(CSVInfo.FullName)
            Next
            finalStreamWriter.Close()
        End Using

        Dim di As System.IO.DirectoryInfo

        For Each di In dir.GetDirectories
            di.Delete(True)
        Next
    End Sub

    ''' <summary>
    ''' Walks the assembly tree for the mode where DalvoRixSS is False, appending a block to the
    ''' shared .iscc file for each visible part or sheet-metal occurrence that passes the filters.
    ''' Nothing is counted, so a part used three times gets three blocks.
    ''' </summary>
    Private Function GetPartInfo(ByVal objAssemblyDocument As SolidEdgeAssembly.AssemblyDocument, ByVal ISCCFileName As String, Optional ByVal FromSubAssembly As Boolean = False) As Microsoft.VisualBasic.Collection
        Dim objOccu As SolidEdgeAssembly.Occurrence = Nothing
        Dim objOccus As SolidEdgeAssembly.Occurrences = Nothing
        Dim objDocuments As SolidEdgeFramework.Documents = objApp.Documents
        Dim objSheetMetalDocument As SolidEdgePart.SheetMetalDocument = Nothing
        Dim LateralFace As SolidEdgeGeometry.Face = Nothing
        Dim LateralEdge As SolidEdgeGeometry.Edge = Nothing
        Dim LateralVertex As SolidEdgeGeometry.Vertex = Nothing
        Dim objFlatPatternModels As SolidEdgePart.FlatPatternModels = Nothing
        Dim objFlatPatternModel As SolidEdgePart.FlatPatternModel = Nothing
        Dim objModels As SolidEdgePart.Models = Nothing
        Dim SaveToFile As String = ""
        Dim PartName As String
        Dim PartDocument As SolidEdgeFramework.SolidEdgeDocument
        Dim iCount As Integer = 0
        Dim sPartNamenew As String = ""

        Dim blnPartProcessed As Boolean = False
        Dim ISCCFileColl As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        Dim ISCCFileColl1 As Microsoft.VisualBasic.Collection
        Dim objSubOccurrences As SolidEdgeAssembly.SubOccurrences = Nothing
        Dim objSubOccurrence As SolidEdgeAssembly.SubOccurrence = Nothing
        objApp.DisplayAlerts = False
        objOccus = objAssemblyDocument.Occurrences

        For x = 1 To objOccus.Count
            objOccu = objOccus.Item(x)
            ' Open the part document.
            PartDocument = CType(objOccu.OccurrenceDocument, SolidEdgeFramework.SolidEdgeDocument)
            ' Hidden occurrences are skipped, hidden sub-assemblies included, so their parts are
            ' left out of the file.
            If Not objOccu.Visible Then
                Continue For
            End If

            If PartDocument.type = SolidEdgeConstants.DocumentTypeConstants.igAssemblyDocument Then
                Try

                    objAssemblyDocument = CType(PartDocument, SolidEdgeAssembly.AssemblyDocument)
                    ' The same file name is passed down, so parts of sub-assemblies land in the
                    ' one connection file.
                    ISCCFileColl1 = GetPartInfo(objAssemblyDocument, ISCCFileName, True)
                    objAssemblyDocument.Close()

                Catch ex As Exception
                    progressDlg.AddListBoxEntry("Unable to Open Part: " & objOccu.Name)
                    progressDlg.Update()
                End Try

            Else
                PartName = System.IO.Path.GetFileNameWithoutExtension(objOccu.Name.Substring(0, objOccu.Name.IndexOf(":")))

                If CheckPartFilters(PartDocument, PartName) Then
                    Try
                        WritePartToISCCFile(ISCCFileName, PartName, PartDocument)

                    Catch ex As Exception
                        progressDlg.AddListBoxEntry("Unable to Create Flat DXF/Step File for Part: " & PartName)
                        progressDlg.Update()
                    End Try
                End If
            End If


        Next
        objApp.DisplayAlerts = False

    End Function


    ''' <summary>
    ''' Appends one part block with no header to the shared connection file: name, a blank line,
    ''' "0", material, sixteen label lines, then one line per text-block template. The layout
    ''' matches the body of WriteSingleISCCFile, so changes to one should be mirrored in the other.
    ''' </summary>
    Private Sub WritePartToISCCFile(Filename As String, PartName As String, SEDocument As SolidEdgeFramework.SolidEdgeDocument)


        Dim Material As String = SEDocument.Properties("MechanicalModeling").Item("Material").value
        Dim rawDatabuffer As New StringBuilder
        Dim datetime As String = Date.Now.Year & Date.Now.Month & Date.Now.Day & Date.Now.Hour & Date.Now.Minute
        Dim NewLabelText As List(Of String)
        Dim totalLabels As Integer = 16
        Dim currentLabel As Integer = -1
        rawDatabuffer.AppendLine(PartName)
        rawDatabuffer.AppendLine("")
        rawDatabuffer.AppendLine("0")
        rawDatabuffer.AppendLine(Material)
        Dim documentPropertySets As SolidEdgeFramework.PropertySets = Nothing
        Dim PartProperties As New Dictionary(Of String, String)
        Dim Value As String = ""

        documentPropertySets = SEDocument.Properties
        PartProperties.Add("PART NAME", PartName)
        PartProperties.Add("MATERIAL", Material)
        ' A mapping branch when any mapping or text block exists, otherwise the LABELn custom
        ' properties, just as in the single-file writer.
        If Not PropertyMapping Is Nothing AndAlso (PropertyMapping.Count > 0 Or TextBlockFields.Count > 0) Then
            NewLabelText = New List(Of String)
            For i As Integer = 1 To totalLabels
                NewLabelText.Add("")
            Next
            For Each propertySet As SolidEdgeFramework.Properties In documentPropertySets
                If propertySet.Name.ToUpper = "CUSTOM" Or propertySet.Name.ToUpper = "SUMMARYINFORMATION" Then
                    For Each documentProperty As SolidEdgeFramework.Property In propertySet
                        If Not PartProperties.ContainsKey(documentProperty.Name.ToUpper) Then
                            PartProperties.Add(documentProperty.Name.ToUpper, documentProperty.Value)
                        End If
                    Next
                End If
            Next

            For Each PropertyMap In PropertyMapping
                If PartProperties.ContainsKey(PropertyMap.PartProperty.ToUpper) Then
                    Value = (PartProperties.Item(PropertyMap.PartProperty.ToUpper))
                    ' The mapping target must read "Label n" with n from 1 to 16; "Label 5" fills
                    ' slot index 4.
                    currentLabel = CInt(PropertyMap.BraviNorProperty.Replace("Label ", ""))
                    NewLabelText.Item(currentLabel - 1) = Value
                Else
                    Value = ""
                End If


            Next

            For Each LabelText In NewLabelText
                rawDatabuffer.AppendLine(LabelText)
            Next
        Else
            For Each propertySet As SolidEdgeFramework.Properties In documentPropertySets
                If propertySet.Name.ToUpper = "CUSTOM" Then
                    For Each documentProperty As SolidEdgeFramework.Property In propertySet
                        If Not PartProperties.ContainsKey(documentProperty.Name.ToUpper) Then
                            PartProperties.Add(documentProperty.Name.ToUpper, documentProperty.Value)
                        End If
                    Next
                End If
            Next
            For Lab = 1 To totalLabels
                ' "LABEL7" is tried before "LABEL 7"; a missing label keeps its line empty so the
                ' block length stays fixed.
                If PartProperties.ContainsKey("LABEL" + Lab.ToString()) Then
                    Value = (PartProperties.Item("LABEL" + Lab.ToString()))

                ElseIf PartProperties.ContainsKey("LABEL " + Lab.ToString()) Then
                    Value = (PartProperties.Item("LABEL " + Lab.ToString()))
                Else
                    Value = ""
                End If
                rawDatabuffer.AppendLine(Value)

            Next
        End If
        Dim NewTextBlock As New List(Of String)
        If TextBlockFields.Count > 0 Then
            For Each TextBlockEntry In TextBlockFields
                Dim OriText As String = TextBlockEntry
                ' Placeholders are resolved one name at a time; a name not found among the part
                ' properties is removed together with its brackets.
                While TextBlockEntry.Contains("<") And TextBlockEntry.Contains(">")
                    If TextBlockEntry.Contains("<") And TextBlockEntry.Contains(">") Then
                        Dim index1 As Integer = TextBlockEntry.IndexOf("<")
                        Dim index2 As Integer = TextBlockEntry.IndexOf(">")
                        Dim PropNameOri = TextBlockEntry.Substring(index1 + 1, index2 - index1 - 1)
                        If PartProperties.ContainsKey(PropNameOri.ToUpper) Then
                            TextBlockEntry = TextBlockEntry.Replace("<" & PropNameOri & ">", PartProperties.Item(PropNameOri.ToUpper))
                        Else
                            TextBlockEntry = TextBlockEntry.Replace("<" & PropNameOri & ">", "")
                        End If
                    End If
                End While
                rawDatabuffer.AppendLine(TextBlockEntry)
            Next
        End If
        ' Appends to the file written earlier, so block order follows the order of the tree walk.
        File.AppendAllText(Filename, rawDatabuffer.ToString())
        rawDatabuffer.Clear()

    End Sub

    ''' <summary>
    ''' Forwards connector messages to the dialog. When called from another thread, the entry is
    ''' added through Task.Run.
    ''' </summary>
    Private Async Sub OnListBoxUpdate(ByVal result As String)

        If (progressDlg.InvokeRequired) Then
            Await Threading.Tasks.Task.Run(Sub() progressDlg.AddListBoxEntry(result))
        Else
            progressDlg.AddListBoxEntry(result)
        End If
    End Sub

    ''' <summary>
    ''' Clears the dialog's list when the connector asks for it, with the same thread check as
    ''' OnListBoxUpdate.
    ''' </summary>
    Private Async Sub OnListBoxClear()

        If (progressDlg.InvokeRequired) Then
            Await Threading.Tasks.Task.Run(Sub() progressDlg.Clear())
        Else
            progressDlg.Clear()
        End If

    End Sub
End Class
