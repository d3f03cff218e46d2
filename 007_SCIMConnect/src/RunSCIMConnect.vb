' Exports the parts shown in the active Revit view to a drawing and hands that drawing to a
' separate CAD application for further processing. GetPartInfo writes a text connection file that
' lists the qualifying parts. It then isolates those parts, exports the view to a DWG file and
' passes the path to RunSCIMinACAD. RunSCIMinACAD drives the CAD application through
' clsWCFCommunicationLibrary. It inserts the drawing, starts the SCIMCONNECT command and waits on
' a shared user variable until that command reports completion. The frmProgressBar1 field is
' shared by both methods, so RunSCIMinACAD must only run after GetPartInfo has created the form.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Collections
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports scWCFCommonIntf
Imports System.Reflection

Public Module RunSCIMConnect
    ''' <summary>
    ''' Created anew by each GetPartInfo call. It is closed either by GetPartInfo when it stops
    ''' early or by RunSCIMinACAD when it finishes.
    ''' </summary>
    Dim frmProgressBar1 As frmProgressBar

    ''' <summary>
    ''' Picks the parts, writes their records, exports the drawing and then hands off to
    ''' RunSCIMinACAD. Exceptions from the export are rethrown to the calling command.
    ''' </summary>
    Public Sub GetPartInfo(ByRef commandData As ExternalCommandData)
        Dim uiapp As UIApplication = commandData.Application
        Dim doc As Document = uiapp.ActiveUIDocument.Document
        Dim cat As ElementCategoryFilter = New ElementCategoryFilter _
               (BuiltInCategory.OST_Parts)

        ' Scoped to the active view, so only parts visible there are considered.
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc, doc.ActiveView.Id)
        Dim Part As Part
        Dim SrcParameter As Parameter
        Dim ElemId As List(Of ElementId) = New List(Of ElementId)
        Dim materialIds As ICollection(Of ElementId)
        Dim partMaterial As Element = Nothing
        Dim Filecount As Integer = 1


        frmProgressBar1 = New frmProgressBar
        frmProgressBar1.Show()
        frmProgressBar1.lblProgress.Text = "Developing the drawing information..."
        frmProgressBar1.Refresh()
        ' Show runs the form's Load handler first, which sets the bar to 40; this assignment then
        ' overrides it to 20.
        frmProgressBar1.PrgrsBar.Value = 20
        frmProgressBar1.PrgrsBar.Refresh()


        ' Export of a view with temporary isolation raises a confirmation dialog, which
        ' AppDialogShowing answers so the export runs without user input.
        AddHandler uiapp.DialogBoxShowing, AddressOf AppDialogShowing

        ' WherePasses narrows the collector itself, so the loop below sees only non-type part
        ' elements.
        collector.WherePasses(cat).WhereElementIsNotElementType().ToElements()

        'Create file
        Dim sw As StreamWriter = New StreamWriter("C:\zalrelio_work\temp.iscc")
        frmProgressBar1.lblProgress.Text = "Writing Connection File"
        frmProgressBar1.Refresh()
        frmProgressBar1.PrgrsBar.Value = 40
        frmProgressBar1.PrgrsBar.Refresh()
        ' Disposing the writer at End Using closes the file before the export and the CAD step
        ' read it.
        Using sw
            ' Write to the file:
            With sw
                ' Three header lines come first: a fixed title, the path the exported DWG will
                ' have, and a timestamp.
                .WriteLine("Inventor-Solid-CIM 3D Connection file")
                .WriteLine("C:\zalrelio_work\" & doc.Title & ".dwg")
                ' The components are concatenated without zero padding, so a month of 3 adds one
                ' digit and a month of 11 adds two, and the length varies.
                .WriteLine(DateTime.Now.Year & DateTime.Now.Month & DateTime.Now.Day & DateTime.Now.Hour & DateTime.Now.Minute)
                For Each Part In collector
                    If Not Part.Excluded Then
                        SrcParameter = Part.LookupParameter("Mark")
                        partMaterial = Nothing
                        ' Prefers the first painted material; only when no paint is found does it
                        ' fall back to the first non-paint material.
                        materialIds = Part.GetMaterialIds(True)
                        If materialIds.Count > 0 Then
                            partMaterial = doc.GetElement(materialIds(0))
                        Else
                            materialIds = Part.GetMaterialIds(False)
                            If materialIds.Count > 0 Then
                                partMaterial = doc.GetElement(materialIds(0))
                            End If
                        End If
                        ' Parts without a Mark get a generated name with a running counter. For
                        ' example, two unmarked parts named "Part" become "Part_1" and "Part_2".
                        ' Marked parts do not advance the counter.
                        If SrcParameter.AsString = Nothing Then
                            If Not partMaterial Is Nothing Then
                                ' Parts without a material, or whose material name upper-cases to
                                ' AIR, are left out of the file and out of the isolation list.
                                If Not partMaterial.Name.ToUpper = "AIR" Then
                                    'Add File information
                                    ElemId.Add(Part.Id())
                                    .WriteLine(Part.Name & "_" & Filecount)
                                    Filecount = Filecount + 1
                                    .WriteLine("")
                                    .WriteLine("0")
                                    If Not partMaterial Is Nothing Then
                                        .WriteLine(partMaterial.Name)
                                    Else
                                        .WriteLine("")
                                    End If
                                    ' Pads each record to twelve lines in total: name, blank, "0",
                                    ' material, then eight blanks.
                                    For j = 0 To 7
                                        .WriteLine("")
                                    Next
                                End If
                            End If
                        Else
                            ' Contains is case-sensitive, so only marks containing "Cavity" in
                            ' exactly that case are skipped.
                            If Not SrcParameter.AsString.Contains("Cavity") Then
                                If Not partMaterial Is Nothing Then

                                    If Not partMaterial.Name.ToUpper = "AIR" Then
                                        'Add File information
                                        ElemId.Add(Part.Id())
                                        .WriteLine(SrcParameter.AsString)
                                        .WriteLine("")
                                        .WriteLine("0")

                                        If Not partMaterial Is Nothing Then
                                            .WriteLine(partMaterial.Name)
                                        Else
                                            .WriteLine("")
                                        End If

                                        For j = 0 To 7
                                            .WriteLine("")
                                        Next

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        End Using

        If collector.Count > 0 Then
            BaseExportOptions.GetPredefinedSetupNames(doc)

            Dim viewIds As List(Of ElementId) = New List(Of ElementId)()
            Dim dwgOptions As DWGExportOptions = New DWGExportOptions()

            ' The transaction is never committed, so disposing it in Finally rolls back the
            ' temporary isolation once the export is done.
            Dim t As New Transaction(doc, "Isolate Items")


            frmProgressBar1.lblProgress.Text = "Generating Drawing"
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 60
            frmProgressBar1.PrgrsBar.Refresh()

            Try
                t.Start()
                ' Isolation limits the export to the parts that were written to the connection
                ' file.
                doc.ActiveView.IsolateElementsTemporary(ElemId)
                viewIds.Add(doc.ActiveView.Id)

                ' Solids are exported as ACIS bodies rather than as polygon meshes.
                dwgOptions.ExportOfSolids = SolidGeometry.ACIS

                ' export the selection
                doc.Export("C:\zalrelio_work", doc.Title, viewIds, dwgOptions)
            Catch
                ' The progress form is closed before rethrowing so it does not stay open after a
                ' failed export.
                frmProgressBar1.Close()
                Throw
            Finally
                ' Detached on this path and in the Else branch, so the dialog override applies
                ' only to this export.
                RemoveHandler uiapp.DialogBoxShowing, AddressOf AppDialogShowing
                t.Dispose()
            End Try
            frmProgressBar1.lblProgress.Text = "Starting AutoCAD"
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 80
            frmProgressBar1.PrgrsBar.Refresh()


            'Call SCIMConnect in AutoCAD
            RunSCIMinACAD("C:\zalrelio_work\" & doc.Title)
        Else
            RemoveHandler uiapp.DialogBoxShowing, AddressOf AppDialogShowing
            frmProgressBar1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dismisses only the temporary-view export confirmation, choosing the second command link;
    ''' every other dialog is left to the user.
    ''' </summary>
    Private Sub AppDialogShowing(ByVal sender As Object, ByVal args As Autodesk.Revit.UI.Events.DialogBoxShowingEventArgs)
        If (args.DialogId = "TaskDialog_Really_Print_Or_Export_Temp_View_Modes") Then

            args.OverrideResult(CInt(TaskDialogResult.CommandLink2))

        End If
    End Sub

    ''' <summary>
    ''' Sends the drawing into the CAD application and blocks until the SCIMCONNECT command
    ''' finishes. Most failures are caught and ignored, and the method still goes on to the next
    ''' step.
    ''' </summary>
    Private Sub RunSCIMinACAD(ByVal DwgName As String)

        Dim sProc As String = MethodBase.GetCurrentMethod.Name
        dMsgBox("Before objwcfcom creation")

        Dim Count As Double
        Dim objWcfCom As New clsWCFCommunicationLibrary

        dMsgBox("After objwcfcom creation")

        Dim DwgPath, DimStyle As String
        Try
            ' Example: "C:\zalrelio_work\Model" becomes "C:/zalrelio_work/Model.dwg" for the AutoCAD
            ' command line.
            DwgPath = DwgName.Replace("\", "/")
            DwgPath = DwgPath + ".dwg"
        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try

        Count += 1.0

        Try
            dMsgBox("About to send first command")
            ' Setting FILEDIA to 0 stops file dialogs from opening, so the insert command below
            ' reads its path from the command line.
            objWcfCom.AcadSendCommand("FILEDIA 0 ")
            dMsgBox("first command sent")

            dMsgBox("Sending: -insert" & vbCr & "*" & DwgPath & vbCr & "0,0,0" & vbCr & vbCr & vbCr)
            ' The asterisk before the path requests an exploded insertion at the origin, and the
            ' trailing returns accept the defaults of the remaining prompts.
            objWcfCom.AcadSendCommand("-insert" & vbCr & "*" & DwgPath & vbCr & "0,0,0" & vbCr & vbCr & vbCr)
            dMsgBox("Sent")
        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
            frmProgressBar1.Close()
            Exit Sub
        End Try


        Count += 1.0

        Try
            objWcfCom.AcadSendCommand(DimStyle)
        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try

        Count += 1.0

        Try
            objWcfCom.Vpoint()
        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try

        Count += 1.0
        Try


            frmProgressBar1.lblProgress.Text = "Defining Features..."
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 90
            frmProgressBar1.PrgrsBar.Refresh()


        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try
        Count += 1.0
        Try
            ' USERI3 is set to 1 before the command starts. The loop below treats a return to 0 as
            ' the signal that SCIMCONNECT has finished.
            objWcfCom.SetVar("USERI3", "1")
            objWcfCom.SetVar("USERI4", "0")
            objWcfCom.SetVar("USERS3", "")
            objWcfCom.SetVar("USERS4", "")

            objWcfCom.AcadSendCommand("SCIMCONNECT" & vbCr)

        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try
        ' The pause gives the command time to start before polling begins.
        Threading.Thread.Sleep(3000)

        Count += 1.0
        Try
            ' Polls once a second and pumps Windows messages so the progress form stays
            ' responsive. An exception during polling ends the wait.
            While objWcfCom.GetVar("USERI3") <> 0
                Threading.Thread.Sleep(1000)
                Application.DoEvents()
            End While
        Catch exc As Exception
            Dim strExcMsg As String = exc.Message.ToString
        End Try

        Dim KeepRunningReply As String = objWcfCom.GetVar("USERS3")
        Dim ShowResultFolderValue As Integer = objWcfCom.GetVar("USERI4")

        ' Unless the command leaves this exact reply in USERS3, the first process named acad is
        ' killed, and any error from Kill is ignored.
        If KeepRunningReply <> "KEEP AUTOCAD RUNNING" Then
            Dim acadarray As Process() = Process.GetProcessesByName("acad")
            Try
                If acadarray.Length > 0 Then
                    acadarray(0).Kill()
                End If
            Catch exc As Exception
            End Try

            frmProgressBar1.lblProgress.Text = "Waiting for AutoCAD to close..."
            frmProgressBar1.Refresh()
            frmProgressBar1.PrgrsBar.Value = 100
            frmProgressBar1.PrgrsBar.Refresh()


        End If
        frmProgressBar1.Close()

    End Sub

    Public Sub dMsgBox(ByVal psMsg As String)
        'Debug MsgBox
    End Sub
    '
    '.............................................
    '
    Public Function GetEmbeddedImage(ByVal name As String) As Object
        ' Retrieve an image as a stream from the current assembly.
        Dim a = Assembly.GetExecutingAssembly
        ' Manifest resource names combine the root namespace with the file name, for example
        ' "SCIMConnect.SelectSolid.ico".
        Dim stream = a.GetManifestResourceStream(name)

        'Convert the stream to a BitmapFrame.
        ' Return the image.
        Return Windows.Media.Imaging.BitmapFrame.Create(stream)
    End Function
    '
    '.............................................
    '
    Public Function GetEmbeddedIcon(ByVal strName As String) As Icon
        Dim a = Assembly.GetExecutingAssembly
        Dim stream = a.GetManifestResourceStream(strName)

        ' Uses the same resource lookup as GetEmbeddedImage but wraps the stream in an Icon
        ' instead of a bitmap frame.
        Return New Icon(stream)
    End Function

End Module
