' Exports the open SolidWorks part or assembly as two files in a folder named after the model
' title. One is an ISCC text file with a three-line header and one record per visible body: name,
' empty stock line, grain angle, material and sixteen label values. The other is a STEP file of
' the geometry. TranslateAsync loads settings and opens the shared m_FileWriter. It then sends a
' part to OutputPart or an assembly to OutputAssembly and TraverseModel, which apply
' CheckPartFilters and pass surviving parts to FindBodies. FindBodies writes each record and fills
' the Parts dictionary. ReadStepFile can later rewrite the ISCC file in STEP body order from
' Parts, and an ACADConnector is then launched whose events drive a progress dialog or set
' SCIMConnectComplete.
Imports System.IO
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace Solid_CIM
Public Class SwModelTranslator
    ''' <summary>
    ''' Shared writer for the ISCC file. TranslateAsync opens it, FindBodies writes through it
    ''' during traversal, and ReadStepFile reassigns it to recreate the file, so FindBodies may only
    ''' run while TranslateAsync's Using block holds it open.
    ''' </summary>
    Private m_FileWriter As System.IO.TextWriter
    ''' <summary>
    ''' Created only when SCIMConnectACIM is False; OnTranslateCompleted and OnListBoxUpdate test
    ''' the same flag before touching it.
    ''' </summary>
    Private progressDlg As ProgressDialog
    ''' <summary>
    ''' When True, each record is named "&lt;part&gt;-&lt;body&gt;" and TranslateAsync rewrites a
    ''' part's ISCC file through ReadStepFile.
    ''' </summary>
    Private MultiBodyNames As Boolean = False
    ''' <summary>
    ''' When True, a body's own non-empty material replaces the part material in its record.
    ''' </summary>
    Private MultiBodyMaterials As Boolean = False
    ''' <summary>
    ''' Free text from Settings.xml. Containing "XMDL" gives a STEP path with no extension, and
    ''' containing "ADF" (any case) turns on the label override in GetCustomProperties.
    ''' </summary>
    Private SecondShift As String = ""
    ''' <summary>
    ''' Copied from the ACIM argument at the start of each TranslateAsync call; it chooses progress
    ''' dialog or waiting.
    ''' </summary>
    Private SCIMConnectACIM As Boolean = False
    ''' <summary>
    ''' Set only by the SCIMConnectComplete event handler; TranslateAsync polls it when
    ''' SCIMConnectACIM is True.
    ''' </summary>
    Private SCIMConnectComplete As Boolean = False

    ''' <summary>
    ''' One exported body, holding the same values FindBodies writes so ReadStepFile can write the
    ''' record again in another order.
    ''' </summary>
    Private Structure SCIM_Part
        Public PartName As String
        Public BodyName As String
        Public Grain As String
        Public Stock As String
        Public Material As String
        Public Labels As List(Of String)
    End Structure
    ''' <summary>
    ''' Keyed by upper-cased body name, with "_1", "_2"... added on clashes; a new dictionary is
    ''' made in each TranslateAsync call.
    ''' </summary>
    Private Parts As Dictionary(Of String, SCIM_Part)

    ''' <summary>
    ''' Filled only from Settings.xml; Nothing or empty means CheckPartFilters exports every part.
    ''' </summary>
    Private PartFilters As ObjectModel.ObservableCollection(Of PartFiltering)
    ''' <summary>
    ''' Filled only from Settings.xml; Nothing or empty makes GetCustomProperties read LABELn
    ''' properties instead of mappings.
    ''' </summary>
    Private PropertyMapping As ObjectModel.ObservableCollection(Of PartPropertyMapping)
    ''' <summary>
    ''' Components TraverseModel hid because a filter rejected them; they stay hidden while the STEP
    ''' file is saved and are shown again after the connector is started.
    ''' </summary>
    Private FilteredParts As New List(Of Component2)

    ''' <summary>
    ''' Steps in order: make folders, load settings, pick file names, write the ISCC file, save
    ''' STEP, optionally rewrite from STEP, then launch the connector or open the folder.
    ''' </summary>
    Public Sub TranslateAsync(app As SldWorks, model As ModelDoc2, ACIM As Boolean) 'Decide if a connection is to be made to other apps or only produce the SCIM and STEP files
        SCIMConnectACIM = ACIM

        ' Get output location for SolidCIM files and create directory if missing
        Dim basePath As String = "C:/zalrelio_work/SW_SCIM"

        ' GetValue returns the "0" default when the value name is missing. It returns Nothing when
        ' the key itself is absent, and Nothing does not equal "0", so the connector is then not
        ' launched and the folder is opened instead.
        Dim SWExportOnly As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "SWExportOnly", "0")

        Dim IsccWritten As Boolean = False
        Dim PartBodiesRecorded As Boolean = False
        Dim titleBar As String

        If (Directory.Exists(basePath) = False) Then
            Directory.CreateDirectory(basePath)
        End If
        ' The title names both the folder and the files. For "Desk.SLDPRT" the folder is
        ' "Desk.SLDPRT" and ChangeExtension gives "Desk.iscc" and "Desk.step" inside it.
        titleBar = model.GetTitle()
        titleBar = titleBar.TrimEnd(" ")
        If Not Directory.Exists(basePath & "/" & titleBar) Then
            Directory.CreateDirectory(basePath & "/" & titleBar)
        End If

        ' Must run before the STEP name is chosen, because SecondShift decides whether it gets an
        ' extension.
        ReadSCIMSettings()
        Dim ISCCFilename As String = Path.ChangeExtension(basePath & "/" & titleBar & "/" & titleBar, "iscc")
        Dim STEPFileName As String
        ' The STEP path written into the ISCC header is exactly this string, with or without
        ' ".step".
        If SecondShift.Contains("XMDL") Then
            STEPFileName = basePath & "/" & titleBar & "/" & titleBar

        Else
            STEPFileName = Path.ChangeExtension(basePath & "/" & titleBar & "/" & titleBar, "step")
        End If
        ' CreateText replaces any ISCC file left by an earlier run.
        m_FileWriter = File.CreateText(ISCCFilename)

        Using (m_FileWriter)
            Try
                ' Create SCIM ISCC file for transfer to AutoCAD
                IsccWritten = True
                ' Reset so ReadStepFile matches only bodies recorded in this run.
                Parts = New Dictionary(Of String, SCIM_Part)

                ' ReadStepFile writes the same three header lines when it rewrites the file.
                m_FileWriter.WriteLine("SolidWorks-Solid-CIM 3D Connection file")
                m_FileWriter.WriteLine(STEPFileName)
                m_FileWriter.WriteLine(DateTime.Now.ToString("yyyyMMddhhmm"))

                ' Cleared so only components hidden in this run are made visible again below.
                FilteredParts.Clear()

                ' Bodies are recorded before the STEP save. PartBodiesRecorded is set only in this
                ' branch, so only part documents get the STEP-order rewrite.
                If TypeOf model Is PartDoc Then
                    OutputPart(CType(model, PartDoc))
                    ' Save part as STEP file for transfer
                    If SaveAs(model, STEPFileName) = False Then
                        Utils.ShowErrorMessage("Failed to generate ISCC file", "Failed to save part to STEP")
                    End If
                    If Parts.Count > 0 Then
                        PartBodiesRecorded = True
                    End If
                ElseIf TypeOf model Is AssemblyDoc Then
                    ' Returning here leaves the Using block, which closes the writer; no connector
                    ' is launched and no wait happens.
                    OutputAssembly(model)
                    ' Save assembly as a part and then save as STEP file for transfer
                    If SaveAssemblyAsStep(app, model, STEPFileName) = False Then
                        Return
                    End If
                End If
            Catch ex As Exception
                ' Any exception while writing clears IsccWritten, which stops the connector
                ' launch; the partial ISCC file stays on disk.
                System.Diagnostics.Debug.Assert(False)
                Utils.ShowErrorMessage("Failed to generate ISCC file", ex.Message)
                IsccWritten = False
            End Try
        End Using
        ' Runs after the Using block has closed the writer, because ReadStepFile deletes and
        ' recreates the same file.
        If PartBodiesRecorded And MultiBodyNames = True Then
            ReadStepFile(STEPFileName, ISCCFilename)
        End If

        If (SWExportOnly = "0") And IsccWritten = True Then
            Dim processes() As Process
            ' Only the first matching process is killed on Yes, and a failed Kill is ignored. No
            ' returns at once, skipping the launch, the component restore and the wait.
            processes = Process.GetProcessesByName("acad")
            If (processes.Length > 0) Then ' Is AutoCAD already running
                Dim swMessageBoxResult As Integer = MsgBox("An instance of AutoCAD is currenty running" & System.Environment.NewLine & "Do you want Solid-Cim to shut this down?", MsgBoxStyle.YesNo, "Instance of AutoCAD Detected")
                Select Case swMessageBoxResult
                    Case MsgBoxResult.Yes
                        Try
                            processes(0).Kill()
                        Catch ex As Exception

                        End Try

                    Case MsgBoxResult.No
                        Return
                    Case Else
                End Select
            End If

            ' Launch AutoCAD SCIM application with ISCC file
            Dim ACConnector As New ACADConnector()

            ' Handlers are attached before the run starts so that no event raised by the connector
            ' is missed.
            AddHandler ACConnector.RunSCIMAsyncCompleted, AddressOf OnSCIMExportCompleted
            AddHandler ACConnector.TranslateComplete, AddressOf OnTranslateCompleted
            AddHandler ACConnector.ListboxUpdate, AddressOf OnListBoxUpdate
            AddHandler ACConnector.SCIMConnectComplete, AddressOf SCIMConnectCompleted

            Dim rcUnits As ACADConnector.UnitType_e = GetUnitsSystem(model)

            ' Without ACIM a marquee dialog collects status lines from OnListBoxUpdate and is
            ' closed by OnTranslateCompleted; with ACIM no dialog exists and the method waits
            ' below instead.
            If Not Me.SCIMConnectACIM Then

                progressDlg = New ProgressDialog()
                progressDlg.SetProgressBarMode(ProgressDialog.ProgressBarMode.Marquee)
                progressDlg.AddListBoxEntry("Solid-Cim Files Created")
                progressDlg.Show()
                ACConnector.SCIMConnectACIM = False

            Else

                ACConnector.SCIMConnectACIM = True

            End If

            ' The empty second argument and the units from GetUnitsSystem go to the connector
            ' together with the STEP path.
            ACConnector.RunSCIMinACADAsync(STEPFileName, "", rcUnits)

            ' Shows again the components hidden by filters, now that the STEP file has been
            ' written.
            For Each swComp As Component2 In FilteredParts
                swComp.Visible = True
            Next
        Else
            ' Export-only path: opens the output folder in the shell.
            If My.Computer.FileSystem.DirectoryExists(basePath & "/" & titleBar) Then
                System.Diagnostics.Process.Start(basePath & "/" & titleBar)
            End If
        End If
        ' Blocks the calling thread, checking every two seconds, until SCIMConnectCompleted sets
        ' the flag; there is no timeout.
        If Me.SCIMConnectACIM Then
            Do Until SCIMConnectComplete
                System.Threading.Thread.Sleep(2000)
            Loop
        End If
    End Sub
    Private Sub ConnectWCF()
        Dim WCFConnector As New clsWCFCommunicationLibrary()
    End Sub

    ''' <summary>
    ''' Reorders the ISCC records to match body order in the STEP file. The STEP text is read line
    ''' by line, so each entity must sit on one line. Solid entries map shape id to body name, and
    ''' the shape representation lists member ids in order. Ids with no solid entry (axes,
    ''' placements) and bodies missing from Parts are left out of the rewritten file.
    ''' </summary>
    Private Sub ReadStepFile(ByVal stepFileName As String, ByVal isccfilename As String)
        Dim line As String
        Dim shapeLines As New Dictionary(Of String, String)
        Dim Bodies As New List(Of String)
        Dim idx1 As Integer, idx2 As Integer, idx3 As Integer
        Dim shapename As String
        Dim linep() As String
        Dim result As String
        Dim bodyname As String

        Dim part As SCIM_Part

        If File.Exists(stepFileName) Then
            Using reader As New StreamReader(stepFileName)

                Do Until reader.EndOfStream()

                    line = reader.ReadLine()
                    ' For "#120 = MANIFOLD_SOLID_BREP ( 'Panel', #130 ) ;" the key is "#120" (text
                    ' before "=" without spaces). The body name is the text between the first "("
                    ' and the next ",", with quotes and spaces removed: "Panel".
                    If line.ToUpper.Contains("MANIFOLD_SOLID_BREP") Then
                        linep = line.Split("=")
                        shapename = linep(0).Replace(" ", "")
                        idx1 = line.IndexOf("(")
                        idx2 = line.IndexOf(",", idx1)
                        bodyname = line.Substring(idx1 + 1, idx2 - idx1 - 1)
                        bodyname = bodyname.Replace("'", "").Replace(" ", "")

                        shapeLines.Add(shapename, bodyname)
                    ElseIf line.ToUpper.Contains("ADVANCED_BREP_SHAPE_REPRESENTATION") Then
                        idx1 = line.IndexOf(",")
                        idx2 = line.IndexOf("(", idx1)
                        idx3 = line.IndexOf(")", idx2)

                        linep = line.Substring(idx2 + 1, idx3 - idx2 - 1).Replace(" ", "").Split(",")
                        For Each result In linep
                            Bodies.Add(result)
                        Next
                    End If
                Loop
            End Using

            ' The file is deleted and recreated, not appended, so only the reordered records
            ' remain after the header.
            If File.Exists(isccfilename) Then
                File.Delete(isccfilename)
            End If
            m_FileWriter = File.CreateText(isccfilename)

            Using m_FileWriter
                m_FileWriter.WriteLine("SolidWorks-Solid-CIM 3D Connection file")
                m_FileWriter.WriteLine(stepFileName)
                m_FileWriter.WriteLine(DateTime.Now.ToString("yyyyMMddhhmm"))

                For Each shapename In Bodies
                    If shapeLines.ContainsKey(shapename) Then
                        bodyname = shapeLines(shapename)

                        ' Stock is always "" from FindBodies, so the second line of each record is
                        ' blank, the same layout FindBodies wrote.
                        If Parts.ContainsKey(bodyname.ToUpper) Then
                            part = Parts(bodyname.ToUpper)
                            m_FileWriter.WriteLine(part.PartName)
                            m_FileWriter.WriteLine(part.Stock)
                            m_FileWriter.WriteLine(part.Grain)
                            m_FileWriter.WriteLine(part.Material)
                            For Each Label In part.Labels
                                m_FileWriter.WriteLine(Label)
                            Next
                        End If
                    End If
                Next
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Only metric versus imperial is passed on; IIf evaluates both arms and the Object result is
    ''' converted to the enum on return.
    ''' </summary>
    Private Function GetUnitsSystem(ByVal model As ModelDoc2) As ACADConnector.UnitType_e
        Dim objUnits As UserUnit = model.GetUserUnit(0)

        Return IIf(objUnits.IsMetric, ACADConnector.UnitType_e.Metric, ACADConnector.UnitType_e.Imperial)
    End Function
    ''' <summary>
    ''' Saves the assembly as a PRT file and then convert to a STEP file
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SaveAssemblyAsStep(ByVal app As SldWorks, ByVal model As ModelDoc2,
                                        ByVal stepFileName As String) As Boolean

        Dim success As Boolean = False

        Dim iDetailingMode As Integer = 0

        Try
            ' The current value of preference 201 is saved before it is set to 1, and the Finally
            ' block restores it even when a step throws.
            iDetailingMode = app.GetUserPreferenceIntegerValue(201)
            app.SetUserPreferenceIntegerValue(201, 1)

            ' A GUID name in the temp folder keeps runs from overwriting each other's intermediate
            ' part file.
            Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + ".sldprt")

            ' Save assembly as PRT file
            Dim savedAsPart As Boolean = SaveAs(model, fileName)
            If savedAsPart Then
                ' Create a copy of the PRT file that represents the active configuration
                ' of the assembly

                Dim Err As Integer
                Dim Warn As Integer
                Dim partCopy As ModelDoc2

                ' Opened silently so no dialogs interrupt the export; the STEP file is saved from
                ' this part copy, not from the assembly.
                partCopy = CType(app.OpenDoc6(fileName, swDocumentTypes_e.swDocPART, swOpenDocOptions_e.swOpenDocOptions_Silent, "", Err, Warn), ModelDoc2)

                If Not partCopy Is Nothing Then
                    ' Convert to STEP file
                    If Not SaveAs(partCopy, stepFileName) Then
                        Utils.ShowErrorMessage("Failed to generate ISCC file", "Failed to save part to STEP")
                    End If
                    success = True

                    ' Cleanup
                    app.CloseDoc(partCopy.GetTitle)
                    System.IO.File.Delete(fileName)
                Else
                    Utils.ShowErrorMessage("Failed to generate ISCC file", "Failed to save part to STEP")
                End If
            Else
                Utils.ShowErrorMessage("Failed to generate ISCC file", "Failed to save assembly as part")
            End If
        Catch ex As Exception
            ' After an exception success stays False, so TranslateAsync returns without launching
            ' the connector.
            System.Diagnostics.Debug.Assert(False)
        Finally
            app.SetUserPreferenceIntegerValue(201, iDetailingMode)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Only failure is reported; success needs no action here.
    ''' </summary>
    Private Sub OnSCIMExportCompleted(ByVal result As Boolean)
        If result Then

        Else
            Utils.ShowErrorMessage("Operation Failed", "Failed to export data to AutoCAD")
        End If
    End Sub
    ''' <summary>
    ''' Connector events can arrive on a worker thread, so disposal is sent to the dialog's UI
    ''' thread when InvokeRequired is True.
    ''' </summary>
    Private Sub OnTranslateCompleted(ByVal result As Boolean)
        If Not Me.SCIMConnectACIM Then
            If progressDlg.InvokeRequired Then
                progressDlg.Invoke(Sub() progressDlg.Dispose())
            Else
                progressDlg.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Settings.xml wins and sets all five fields. The older Settings.scim supplies only the two
    ''' multibody flags, and SecondShift, PartFilters and PropertyMapping keep their current values.
    ''' In Settings.scim, lines before "#MULTIBODY" reset both flags; the next two lines set names
    ''' then materials when they read exactly "Yes". "#MULTIBODY", "Yes", "No" gives MultiBodyNames
    ''' True and leaves MultiBodyMaterials unchanged.
    ''' </summary>
    Private Sub ReadSCIMSettings()
        Dim scimSettingsFilename As String = Utils.AppSettingsFolder & "Settings.scim"
        Dim strLine As String = ""

        Dim Settings As New SCIMSettings()
        Dim Des As New SettingsSerializer

        If File.Exists(Utils.AppSettingsFolder & "Settings.xml") Then
            Settings = Des.DeserializeConfiguration(Utils.AppSettingsFolder & "Settings.xml")
            Me.MultiBodyNames = Settings.MultiBodyNames
            Me.MultiBodyMaterials = Settings.MultiBodyMaterials
            Me.SecondShift = Settings.SecondShift
            Me.PartFilters = Settings.PartFilters
            Me.PropertyMapping = Settings.PropertyMapping
        Else
            If File.Exists(Utils.AppSettingsFolder & "Settings.scim") Then
                Using reader As New StreamReader(scimSettingsFilename)
                    Do While Not reader.EndOfStream
                        strLine = reader.ReadLine()
                        If strLine.StartsWith("#MULTIBODY") Then
                            If reader.ReadLine() = "Yes" Then
                                Me.MultiBodyNames = True
                            End If
                            If reader.ReadLine() = "Yes" Then
                                Me.MultiBodyMaterials = True
                            End If
                            Exit Do
                        Else
                            Me.MultiBodyNames = False
                            Me.MultiBodyMaterials = False
                        End If
                    Loop
                End Using
            Else
                Me.MultiBodyMaterials = False
                Me.MultiBodyNames = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Appends a connector status line to the dialog, sent to its UI thread when needed.
    ''' </summary>
    Private Sub OnListBoxUpdate(ByVal result As String)
        If Not Me.SCIMConnectACIM Then
            If progressDlg.InvokeRequired Then
                progressDlg.Invoke(Sub() progressDlg.AddListBoxEntry(result))
            Else
                progressDlg.AddListBoxEntry(result)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ends the polling loop at the end of TranslateAsync.
    ''' </summary>
    Private Sub SCIMConnectCompleted()
        SCIMConnectComplete = True
    End Sub
    ''' <summary>
    ''' True means only that the call did not throw; the file type follows from the extension of
    ''' fileName, as in the ".sldprt" and ".step" names passed in.
    ''' </summary>
    Private Function SaveAs(ByVal model As ModelDoc2,
                            ByVal fileName As String) As Boolean
        Dim errors As Integer
        Dim warnings As Integer
        Try
            model.Extension.SaveAs(fileName, 0, 1, Nothing, errors, warnings)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Matched on type name; TraverseModel uses it to find where component features begin.
    ''' </summary>
    Public Function IsOriginFeature(ByVal swFeat As Feature) As Boolean
        Return swFeat.GetTypeName = "OriginProfileFeature"
    End Function

    Private Sub OutputAssembly(ByVal model As ModelDoc2)

        Dim swAssemblyDoc As AssemblyDoc = CType(model, AssemblyDoc)

        ' Resolve any lightweight components so that the model tree can be traversed
        swAssemblyDoc.ResolveAllLightWeightComponents(True)

        ' Starts the recursive walk at level 1 with the assembly document itself.
        TraverseModel(model, 1)
    End Sub

    ''' <summary>
    ''' model is late-bound so both an assembly document and a sub-assembly Component2 can be walked
    ''' through FirstFeature. Features up to and including the origin are skipped, because component
    ''' features follow the origin in the tree.
    ''' </summary>
    Private Sub TraverseModel(ByVal model As Object,
                              ByVal nLevel As Integer)
        Dim originFeat As Boolean = False
        Dim swFeat As Feature = model.FirstFeature


        While Not swFeat Is Nothing

            Debug.Print(swFeat.Name)
            If Not originFeat Then
                If IsOriginFeature(swFeat) Then
                    originFeat = True
                    ' Moves past the origin so that the origin itself is never handled as a
                    ' component.
                    swFeat = swFeat.GetNextFeature
                End If
            End If

            If originFeat Then

                Select Case swFeat.GetTypeName
                    ' These feature types wrap a component. Parts are filtered and recorded, and
                    ' other document types (sub-assemblies) are walked one level deeper.
                    Case "Reference", "ReferencePattern", "SplitReference"
                        'Parts
                        Dim Material As String
                        Dim component As Component2 = swFeat.GetSpecificFeature2()
                        Dim compDoc As ModelDoc2
                        If Not component Is Nothing Then

                            compDoc = component.GetModelDoc2()
                            If Not compDoc Is Nothing Then
                                If compDoc.GetType() = swDocumentTypes_e.swDocPART Then
                                    Dim ThisOrigVis As Boolean = compDoc.Visible
                                    Material = GetMaterial(CType(compDoc, PartDoc), component.ReferencedConfiguration)
                                    ' Drops the instance suffix: "Shelf-3" gives "Shelf", and
                                    ' "Sub-1/Shelf-2" gives "Sub-1/Shelf", which FindBodies cuts
                                    ' to "Shelf".
                                    Dim PartName As String = component.Name2.Substring(0, component.Name2.LastIndexOf("-"))
                                    Dim custProps As List(Of String) = GetCustomProperties(compDoc, PartName, Material)
                                    ThisOrigVis = component.Visible
                                    Dim grainDirection As Double = GetGrainDirection(compDoc)
                                    ' Hidden components are skipped entirely; rejected ones are
                                    ' hidden and kept in FilteredParts so TranslateAsync can show
                                    ' them again.
                                    If component.Visible Then

                                        If CheckPartFilters(compDoc, PartName, Material) Then
                                            FindBodies(compDoc, component.FirstFeature, Material, custProps, grainDirection, PartName)
                                        Else
                                            component.Visible = False
                                            FilteredParts.Add(component)
                                        End If

                                    End If
                                Else
                                    ' Only visible sub-assemblies are walked into.
                                    If component.Visible Then
                                        TraverseModel(component, nLevel + 1)
                                    End If
                                End If
                            End If
                        End If
                End Select
            End If
            swFeat = swFeat.GetNextFeature
        End While
    End Sub
    ''' <summary>
    ''' A single part is not passed through CheckPartFilters. Its name is the title with a
    ''' case-sensitive ".SLDPRT" removed, so "Desk.SLDPRT" gives "Desk".
    ''' </summary>
    Private Sub OutputPart(ByVal part As PartDoc)
        If Not part Is Nothing Then
            Dim Material As String = GetMaterial(part, CType(CType(part, ModelDoc2).ConfigurationManager.ActiveConfiguration, IConfiguration).Name)
            Dim custProps As List(Of String) = GetCustomProperties(CType(part, ModelDoc2), CType(part, ModelDoc2).GetTitle.Replace(".SLDPRT", ""), Material)
            Dim grainDirection As Double = GetGrainDirection(CType(part, ModelDoc2))
            FindBodies(CType(part, ModelDoc2), CType(part, IPartDoc).FirstFeature, Material, custProps, grainDirection, CType(part, ModelDoc2).GetTitle.Replace(".SLDPRT", ""))
        End If
    End Sub
    ''' <summary>
    ''' The database output is discarded; only the material name for that configuration is returned.
    ''' </summary>
    Private Function GetMaterial(ByVal part As PartDoc, ByVal confName As String) As String
        Dim DB As String = ""
        Return part.GetMaterialPropertyName2(confName, DB)
    End Function

    ''' <summary>
    ''' Writes one record per visible body in the chosen folder type and adds a matching SCIM_Part
    ''' to Parts. Weldments and parts with a non-zero bend state use cut-list folders if one exists.
    ''' All other parts use solid-body folders.
    ''' </summary>
    Private Sub FindBodies(ByVal model As ModelDoc2,
                           ByVal firstFeat As Feature,
                           ByVal material As String,
                           ByVal custProps As List(Of String),
                           ByVal grainDir As Double,
                           Optional ByVal HigherAssembly As String = "")
        Dim Visible As Object
        Dim swPartDoc As PartDoc = CType(model, PartDoc)
        Dim bendState As Integer = model.GetBendState
        Dim body As Body2, bVisible As Boolean
        Dim cutListFolderFound As Boolean = False
        Dim feat As Feature
        Dim featName As String
        Dim matName As String = ""
        Dim DB As String = ""
        Dim partcount As Integer = 0 'Counting how many bodies are visible
        Dim lablecount As Integer

        ' Or evaluates both sides, so GetBendState is read for every part.
        If swPartDoc.IsWeldment() = True Or Not bendState = 0 Then
            featName = "CutListFolder"
            feat = firstFeat
            Do Until feat Is Nothing
                If feat.GetTypeName2() = featName Then
                    cutListFolderFound = True
                    Exit Do
                End If
                feat = feat.GetNextFeature()
            Loop
            If cutListFolderFound = False Then
                featName = "SolidBodyFolder"
            End If
        Else
            featName = "SolidBodyFolder"
        End If

        ' Keeps only the text after the last "/", so records never carry the sub-assembly path.
        If HigherAssembly.Contains("/") Then
            Dim tmp() = HigherAssembly.Split("/")
            HigherAssembly = tmp(tmp.Length - 1)
        End If
        ' firstFeat serves as the cursor here; the cut-list search above used its own copy.
        While Not firstFeat Is Nothing
            If firstFeat.GetTypeName2() = featName Then

                Visible = firstFeat.Visible
                Dim bf As BodyFolder = firstFeat.GetSpecificFeature2()
                Dim vBodies As Object = bf.GetBodies()

                If Not vBodies Is Nothing Then
                    For Each body In vBodies
                        bVisible = body.Visible
                        matName = body.GetMaterialPropertyName("", DB)


                        If bVisible Then
                            Dim part As SCIM_Part = Nothing
                            part.Labels = New List(Of String)
                            partcount = partcount + 1


                            ' With HigherAssembly "Shelf" and body "Boss-Extrude1" the record name
                            ' is "Shelf-Boss-Extrude1"; otherwise every body of the part shares
                            ' the part name.
                            If MultiBodyNames = True Then
                                m_FileWriter.WriteLine(HigherAssembly & "-" & body.Name)

                                part.PartName = HigherAssembly & "-" & body.Name
                            Else
                                If vBodies.length = 1 Then
                                    m_FileWriter.WriteLine(HigherAssembly)
                                    part.PartName = HigherAssembly
                                Else
                                    m_FileWriter.WriteLine(HigherAssembly)
                                    part.PartName = HigherAssembly
                                End If
                            End If
                            part.BodyName = body.Name

                            ' The blank line is the stock field, matching Stock = "".
                            m_FileWriter.WriteLine()
                            part.Stock = ""
                            m_FileWriter.WriteLine(grainDir.ToString())
                            part.Grain = grainDir.ToString
                            ' A body material is used only when MultiBodyMaterials is on and the
                            ' body has one; otherwise the part material passed in is used.
                            If (matName <> "" And MultiBodyMaterials = True) Then
                                m_FileWriter.WriteLine(matName)
                                part.Material = matName
                            Else
                                m_FileWriter.WriteLine(material)
                                part.Material = material
                            End If
                            lablecount = 0
                            For Each custProp As String In custProps
                                ' Cuts each label at its first carriage return so it fills one
                                ' line: "Oak" & vbCr & "veneer" becomes "Oak".
                                If custProp.Contains(vbCr) Then
                                    custProp = custProp.Substring(0, custProp.IndexOf(vbCr))
                                End If
                                m_FileWriter.WriteLine(custProp)
                                part.Labels.Add(custProp)
                                lablecount = lablecount + 1
                            Next
                            ' Counter for unique keys. A second body named "Panel" is stored as
                            ' "PANEL_1", a third as "PANEL_2".
                            lablecount = 1
                            Dim partName As String = part.BodyName
                            While Parts.ContainsKey(partName.ToUpper())

                                partName = part.BodyName + "_" + lablecount.ToString()
                                lablecount = lablecount + 1
                            End While

                            Parts.Add(partName.ToUpper(), part)
                        End If
                    Next
                End If


            End If
            firstFeat = firstFeat.GetNextFeature()
        End While
    End Sub
    ''' <summary>
    ''' Grain is the rotation angle of the first render material, or 0 when the model has none.
    ''' </summary>
    Private Function GetGrainDirection(ByVal model As ModelDoc2) As Double
        If model.Extension.GetRenderMaterialsCount = 0 Then Return 0
        Dim renderMaterials = model.Extension.GetRenderMaterials()
        Dim Mat As RenderMaterial = renderMaterials(0)
        Return Mat.RotationAngle
    End Function
    ''' <summary>
    ''' Always returns sixteen label strings, empty where nothing applies. With a property mapping,
    ''' a lookup is built from built-in fields, then file-level and configuration custom properties.
    ''' Keys are upper-cased, the first source wins and empty values are skipped. Each mapping then
    ''' fills its labelled slot. Without a mapping, properties named "LABELn" or "LABEL n" fill
    ''' slots directly.
    ''' </summary>
    Public Function GetCustomProperties(ByVal model As ModelDoc2, ByVal PartName As String, ByVal Material As String) As List(Of String)
        Dim allCustomProperties As New Dictionary(Of String, String)
        Dim custPropStringValues As New List(Of String)
        Dim LabelNames As New List(Of String)

        Dim Props As CustomPropertyManager = model.Extension.CustomPropertyManager("")
        Dim ConfProps As CustomPropertyManager = model.Extension.CustomPropertyManager("")

        Dim labelval As String = ""
        Dim valOut As String = ""
        Dim swConfig As Configuration
        Dim z As Integer
        Dim labels As List(Of String)
        Dim numLabels As Integer = 16
        Dim Labelidx As Integer = -1
        Dim partstring As String = ""


        labels = New List(Of String)
        For z = 1 To numLabels
            labels.Add("")
        Next
        swConfig = model.GetActiveConfiguration
        Props = model.Extension.CustomPropertyManager("")
        ' Configuration-specific properties come from the active configuration, not from the one
        ' the component references.
        ConfProps = model.Extension.CustomPropertyManager(swConfig.Name)

        Dim summaryVals = Props.GetNames
        Dim confVals = ConfProps.GetNames
        ' Built-in names such as "PART NAME" and "MATERIAL" are added first, so a custom property
        ' with the same name cannot replace them.
        If Not Me.PropertyMapping Is Nothing AndAlso Me.PropertyMapping.Count > 0 Then
            allCustomProperties.Add("PART NAME", PartName)
            allCustomProperties.Add("MATERIAL", Material)
            allCustomProperties.Add("SUBJECT", model.SummaryInfo(swSummInfoField_e.swSumInfoSubject))
            allCustomProperties.Add("AUTHOR", model.SummaryInfo(swSummInfoField_e.swSumInfoAuthor))
            allCustomProperties.Add("KEYWORDS", model.SummaryInfo(swSummInfoField_e.swSumInfoKeywords))
            allCustomProperties.Add("COMMENT", model.SummaryInfo(swSummInfoField_e.swSumInfoComment))
            allCustomProperties.Add("SAVED BY", model.SummaryInfo(swSummInfoField_e.swSumInfoSavedBy))
            allCustomProperties.Add("DATE CREATED", model.SummaryInfo(swSummInfoField_e.swSumInfoCreateDate))
            allCustomProperties.Add("DATE SAVED", model.SummaryInfo(swSummInfoField_e.swSumInfoSaveDate))
            If Not summaryVals Is Nothing Then
                For Each Prop In summaryVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        Props.Get2(Prop.ToString(), labelval, valOut)
                        If valOut <> "" Then
                            allCustomProperties.Add(Prop.ToUpper(), valOut)
                        End If
                    End If
                Next
            End If


            If Not confVals Is Nothing Then
                For Each Prop In confVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        ConfProps.Get2(Prop.ToString(), labelval, valOut)


                        If valOut <> "" Then
                            allCustomProperties.Add(Prop.ToUpper(), valOut)

                        End If
                    End If
                Next
            End If
            'Following loop to mapping properties with the Scim labels
            For Each Mapping In Me.PropertyMapping

                If allCustomProperties.ContainsKey(Mapping.PartProperty.ToUpper) Then
                    partstring = allCustomProperties(Mapping.PartProperty.ToUpper)
                    ' Expects target names "Label 1" to "Label 16": "Label 5" becomes 5 and fills
                    ' slot index 4; any other text throws when converted or indexed.
                    Labelidx = Mapping.BraviNorProperty.Replace("Label ", "")
                    labels(Labelidx - 1) = partstring
                Else
                    partstring = ""
                End If
            Next
        Else
            If Not summaryVals Is Nothing Then
                For Each Prop In summaryVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        Props.Get2(Prop.ToString(), labelval, valOut)
                        If valOut <> "" Then
                            allCustomProperties.Add(Prop.ToUpper(), valOut)
                        End If
                    End If
                Next
            End If
            If Not confVals Is Nothing Then
                For Each Prop In confVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        ConfProps.Get2(Prop.ToString(), labelval, valOut)

                        If valOut <> "" Then
                            allCustomProperties.Add(Prop.ToUpper(), valOut)

                        End If
                    End If
                Next
            End If


            ' The form with no space is checked first, so "Label3" wins over "Label 3" for slot
            ' index 2.
            For z = 1 To numLabels
                If allCustomProperties.ContainsKey("LABEL" & z) Then
                    labels(z - 1) = allCustomProperties("LABEL" & z)
                ElseIf allCustomProperties.ContainsKey("LABEL " & z) Then
                    labels(z - 1) = allCustomProperties("LABEL " & z)
                Else
                    labels(z - 1) = ""
                End If
            Next
            'ADF TEMP FIX
            If Me.SecondShift.ToUpper.Contains("ADF") Then

                ' Each of these four file-level properties, when non-empty, replaces label slots 0
                ' to 3 in this order.
                Dim Overidefields As String() = {"Raw_Material_Description", "Edge_Tape_Description", "Finish_Description", "Laminate_Description"}

                z = 0
                For Each field In Overidefields

                    Props.Get2(field.ToString(), labelval, valOut)
                    If valOut <> "" Then

                        labels(z) = valOut

                    End If
                    z = z + 1
                Next

            End If
        End If
        Return labels
    End Function

    ''' <summary>
    ''' Custom property names enter the lookup with the value "TRUE", so a filter on a custom
    ''' property tests only whether it exists. Built-in fields keep real values. Filters run in
    ''' order and the first match decides. An exclude match returns False and an include match
    ''' returns True. If any include filter is passed with no match, the part is excluded. Matching
    ''' is case-insensitive.
    ''' </summary>
    Private Function CheckPartFilters(ByVal model As ModelDoc2, ByVal PartName As String, ByVal Material As String) As Boolean
        'Function returns True if the Part should be exported and False if the Part is filtered by the PartFilters

        Dim allCustomProperties As New Dictionary(Of String, String)
        Dim IncludeMe As Boolean = True

        Dim valOut As String = ""
        Dim stringval As String = ""
        Dim swConfig = model.GetActiveConfiguration
        Dim Props = model.Extension.CustomPropertyManager("")
        Dim ConfProps = model.Extension.CustomPropertyManager(swConfig.Name)

        Dim FilterVals = Props.GetNames
        Dim ConfFilterVals = ConfProps.GetNames
        Dim Filters As String()
        If Not Me.PartFilters Is Nothing AndAlso Me.PartFilters.Count > 0 Then
            allCustomProperties.Add("PART NAME", PartName)
            allCustomProperties.Add("MATERIAL", Material)
            allCustomProperties.Add("SUBJECT", model.SummaryInfo(swSummInfoField_e.swSumInfoSubject))
            allCustomProperties.Add("AUTHOR", model.SummaryInfo(swSummInfoField_e.swSumInfoAuthor))
            allCustomProperties.Add("KEYWORDS", model.SummaryInfo(swSummInfoField_e.swSumInfoKeywords))
            allCustomProperties.Add("COMMENT", model.SummaryInfo(swSummInfoField_e.swSumInfoComment))
            allCustomProperties.Add("SAVED BY", model.SummaryInfo(swSummInfoField_e.swSumInfoSavedBy))
            allCustomProperties.Add("DATE CREATED", model.SummaryInfo(swSummInfoField_e.swSumInfoCreateDate))
            allCustomProperties.Add("DATE SAVED", model.SummaryInfo(swSummInfoField_e.swSumInfoSaveDate))
            If Not FilterVals Is Nothing Then
                For Each Prop In FilterVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        allCustomProperties.Add(Prop.ToUpper(), True.ToString)
                    End If
                Next
            End If
            If Not ConfFilterVals Is Nothing Then
                For Each Prop In ConfFilterVals
                    If Not allCustomProperties.ContainsKey(Prop.ToUpper()) Then
                        allCustomProperties.Add(Prop.ToUpper(), True.ToString)
                    End If
                Next
            End If

            For Each PartFilter In Me.PartFilters

                If Not PartFilter.Include Then
                    If allCustomProperties.ContainsKey(PartFilter.Filter.ToUpper()) Then
                        valOut = allCustomProperties(PartFilter.Filter.ToUpper).ToUpper
                        ' Exclude lists: "Shelf*, Door" gives "SHELF*" (a prefix test) and "DOOR"
                        ' (an exact test); part name "Shelf-Top" is excluded by the prefix.
                        If PartFilter.Value.Contains(",") Then
                            Filters = PartFilter.Value.Split(",")
                            For Each Filt In Filters
                                stringval = Filt.ToUpper
                                ' Removes one leading space, or one trailing space when there is
                                ' no leading one, but not both.
                                If stringval.StartsWith(" ") Then
                                    stringval = stringval.Substring(1)
                                ElseIf stringval.EndsWith(" ") Then
                                    stringval = stringval.Substring(0, stringval.Length - 1)
                                End If
                                If stringval.EndsWith("*") Then
                                    stringval = stringval.Substring(0, stringval.IndexOf("*")).ToUpper
                                    If valOut.StartsWith(stringval) Then
                                        Return False
                                    End If
                                Else
                                    If stringval = valOut Then

                                        Return False
                                    End If
                                End If
                            Next
                        ElseIf PartFilter.Value.Contains("*") Then
                            ' "*oak*" excludes values containing OAK, "*oak" values ending with
                            ' it, and "oak*" values starting with it.
                            If PartFilter.Value.StartsWith("*") And PartFilter.Value.EndsWith("*") Then
                                'Part name as to contain certain string
                                stringval = PartFilter.Value.Substring(1, PartFilter.Value.LastIndexOf("*") - 1).ToUpper
                                If valOut.Contains(stringval) Then
                                    Return False
                                End If
                            ElseIf PartFilter.Value.StartsWith("*") Then
                                stringval = PartFilter.Value.Substring(1).ToUpper
                                'Part name as to end with certain string
                                If valOut.EndsWith(stringval) Then
                                    Return False
                                End If
                            ElseIf PartFilter.Value.EndsWith("*") Then
                                stringval = PartFilter.Value.Substring(0, PartFilter.Value.IndexOf("*")).ToUpper
                                If valOut.StartsWith(stringval) Then
                                    Return False
                                End If
                            End If
                        Else
                            stringval = PartFilter.Value.ToUpper()
                            If stringval = valOut Then
                                Return False
                            End If
                        End If

                    End If
                Else
                    ' An include filter makes the part excluded by default unless this or a later
                    ' include filter matches first.
                    IncludeMe = False

                    If allCustomProperties.ContainsKey(PartFilter.Filter.ToUpper()) Then

                        valOut = allCustomProperties(PartFilter.Filter.ToUpper).ToUpper

                        ' Include patterns with "*" support only a trailing wildcard (prefix
                        ' test); commas are only checked when there is no "*".
                        If PartFilter.Value.Contains("*") Then
                            If PartFilter.Value.EndsWith("*") Then
                                'Part name as to start with certain string
                                stringval = PartFilter.Value.Substring(0, PartFilter.Value.IndexOf("*")).ToUpper
                                If valOut.StartsWith(stringval) Then
                                    Return True
                                End If
                            End If
                        ElseIf PartFilter.Value.Contains(",") Then
                            Filters = PartFilter.Value.Split(",")
                            For Each Filt In Filters
                                stringval = Filt.ToUpper
                                If stringval.StartsWith(" ") Then
                                    stringval = stringval.Substring(1)
                                ElseIf stringval.EndsWith(" ") Then
                                    stringval = stringval.Substring(0, stringval.Length - 1)
                                End If
                                If stringval = valOut Then
                                    Return True
                                End If
                            Next
                        Else
                            stringval = PartFilter.Value.ToUpper()
                            If stringval = valOut Then
                                Return True
                            End If
                        End If

                    End If
                End If
            Next
        End If
        ' True when no filters exist or only unmatched exclude filters ran; False when an include
        ' filter was seen and none matched.
        Return IncludeMe
    End Function

End Class
End Namespace
