' Stand-in for AutoCAD itself: the command-line -PLOT (not detailed) and -EXPORT to PDF, with AutoCAD's prompts in
' AutoCAD's order. There is no renderer here: the PDF written is one plain page (more when long) listing what the plot
' holds, each entity in the plot area with its text (a table row by row).
Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.PlottingServices
Imports OpenMode = Autodesk.AutoCAD.DatabaseServices.OpenMode

''' <summary>
''' The prompts come in AutoCAD's order, but only the device, plot area, window corners and file
''' name change the result. The other answers are read and dropped, whereas AutoCAD applies them.
''' </summary>
Public Module PlotCommands

    Public Sub Register()
        CommandLine.RegisterBuiltin("-PLOT", AddressOf PlotCmd)
        CommandLine.RegisterBuiltin("-EXPORT", AddressOf ExportCmd)
    End Sub

    Private Function YesNo(message As String, yesDefault As Boolean) As Boolean?
        Dim o = New PromptKeywordOptions(message)
        o.Keywords.Add("Yes") : o.Keywords.Add("No")
        o.Keywords.Default = If(yesDefault, "Yes", "No")
        Dim r = Ed.GetKeywords(o)
        If r.Status <> PromptStatus.OK Then Return Nothing
        Return r.StringResult = "Yes"
    End Function

    Private Function FileName(ext As String) As String
        Dim def = Path.ChangeExtension(If(Doc.Database.Filename <> "", Doc.Database.Filename, Path.Combine(Directory.GetCurrentDirectory(), Path.GetFileName(Doc.Name))), Nothing) & "-Model" & ext
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter file name <" & def & ">: ") With {.AllowSpaces = True})
        If r.Status <> PromptStatus.OK Then Return Nothing
        If r.StringResult = "" Then Return def
        ' a drive path is one file whichever separator it is given with, as on Windows: the \ form names it here
        Return If(Text.RegularExpressions.Regex.IsMatch(r.StringResult, "^[A-Za-z]:[\\/]"), r.StringResult.Replace("/", "\"), r.StringResult)
    End Function

    ''' <summary>-PLOT, not detailed: layout, page setup, output device (a name's start picks it), the file name for the
    ''' PDF device, saving the page setup, and whether to plot (the display's whole extents).</summary>
    Private Sub PlotCmd()
        Dim detailed = YesNo(vbLf & "Detailed plot configuration? [Yes/No] <No>: ", False)
        If detailed Is Nothing Then Return
        ' On Yes, AutoCAD's -PLOT goes on to the detailed prompts; this stub ends the command
        ' instead.
        If detailed Then CommandLine.WriteLine("Only the plot without detailed configuration is possible here.") : Return
        ' The layout and page setup names are read and ignored here, unlike AutoCAD, which plots
        ' the named layout with that page setup.
        If Ed.GetString(vbLf & "Enter a layout name or [?] <Model>: ").Status <> PromptStatus.OK Then Return
        If Ed.GetString(vbLf & "Enter a page setup name <>: ").Status <> PromptStatus.OK Then Return
        Dim d = Ed.GetString(New PromptStringOptions(vbLf & "Enter an output device name or [?] <None>: ") With {.AllowSpaces = True})
        If d.Status <> PromptStatus.OK Then Return
        Dim device = "None"
        If d.StringResult <> "" Then
            device = PlotSettingsValidator.Current.GetPlotDeviceList().Cast(Of String)().FirstOrDefault(Function(n) n.StartsWith(d.StringResult, StringComparison.OrdinalIgnoreCase))
            If device Is Nothing Then CommandLine.WriteLine("Plotter " & d.StringResult & " not found.") : Return
        End If
        Dim target As String = Nothing
        If device.IndexOf("PDF", StringComparison.OrdinalIgnoreCase) >= 0 Then
            target = FileName(".pdf")
            If target Is Nothing Then Return
        End If
        ' The answer is discarded, so no page setup is saved, unlike AutoCAD.
        If YesNo(vbLf & "Save changes to page setup [Yes/No]? <N> ", False) Is Nothing Then Return
        Dim go = YesNo(vbLf & "Proceed with plot [Yes/No] <Y>: ", True)
        If Not go.GetValueOrDefault() Then Return
        If target Is Nothing Then CommandLine.WriteLine("No plot file: the device is " & device & ".") : Return
        WritePdf(target, Nothing)
    End Sub

    ''' <summary>-EXPORT to PDF: the plot area (Display, Extents or a Window by two corners), the detailed settings when
    ''' asked for (paper size, units, orientation, upside down, scale, offset, plot styles, style table, lineweights),
    ''' then the file name.</summary>
    Private Sub ExportCmd()
        Dim fo = New PromptKeywordOptions(vbLf & "Enter file format [Dwf/dwfX/Pdf] <dwfX>: ")
        fo.Keywords.Add("Dwf") : fo.Keywords.Add("dwfX") : fo.Keywords.Add("Pdf")
        fo.Keywords.Default = "dwfX"
        Dim f = Ed.GetKeywords(fo)
        If f.Status <> PromptStatus.OK Then Return
        ' AutoCAD's -EXPORT also writes DWF and DWFx; here only the Pdf keyword leads to a file.
        If f.StringResult <> "Pdf" Then CommandLine.WriteLine("Only PDF can be written here.") : Return
        Dim ao = New PromptKeywordOptions(vbLf & "Enter plot area [Display/Extents/Window] <Display>: ")
        ao.Keywords.Add("Display") : ao.Keywords.Add("Extents") : ao.Keywords.Add("Window")
        ao.Keywords.Default = "Display"
        Dim a = Ed.GetKeywords(ao)
        If a.Status <> PromptStatus.OK Then Return
        Dim window As Extents3d? = Nothing
        If a.StringResult = "Window" Then
            Dim p1 = Ed.GetPoint(vbLf & "Specify first corner: ")
            If p1.Status <> PromptStatus.OK Then Return
            Dim p2 = Ed.GetPoint(vbLf & "Specify opposite corner: ")
            If p2.Status <> PromptStatus.OK Then Return
            Dim w = New Extents3d()
            w.AddPoint(New Point3d(p1.Value.X, p1.Value.Y, 0)) : w.AddPoint(New Point3d(p2.Value.X, p2.Value.Y, 0))
            window = w
        End If
        Dim detailed = YesNo(vbLf & "Detailed plot configuration? [Yes/No] <No>: ", False)
        If detailed Is Nothing Then Return
        If detailed Then
            For Each q In {"Enter paper size or [?] <ANSI A (8.50 x 11.00 Inches)>: ", "Enter paper units [Inches/Millimeters] <Inches>: ",
                           "Enter drawing orientation [Portrait/Landscape] <Landscape>: ", "Plot upside down? [Yes/No] <No>: ",
                           "Enter plot scale (Plotted Inches=Drawing Units) or [Fit] <Fit>: ", "Enter plot offset (x,y) or [Center] <Center>: ",
                           "Plot with plot styles? [Yes/No] <Yes>: ", "Enter plot style table name or [?] (enter . for none) <>: ",
                           "Plot with lineweights? [Yes/No] <Yes>: "}
                ' Each detailed answer is taken and thrown away, so paper size, units, scale,
                ' orientation and the rest leave the output unchanged, unlike AutoCAD.
                If Ed.GetString(New PromptStringOptions(vbLf & q) With {.AllowSpaces = q.StartsWith("Enter paper size")}).Status <> PromptStatus.OK Then Return
            Next
        End If
        Dim target = FileName(".pdf")
        If target Is Nothing Then Return
        WritePdf(target, window)
    End Sub

    ''' <summary>Writes the PDF: a heading naming the drawing and the plot area, then one line per entity in the area.</summary>
    Private Sub WritePdf(target As String, window As Extents3d?)
        Dim lines As New List(Of String)
        lines.Add("Plot of " & Doc.Name & ", " & If(window.HasValue, "window " & Corner(window.Value.MinPoint) & " to " & Corner(window.Value.MaxPoint), "extents"))
        Dim db = Doc.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
            ' Only model space is listed, whichever layout was named.
            Dim ms = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
            For Each id As ObjectId In ms
                Dim en = DirectCast(tr.GetObject(id, OpenMode.ForRead), Entity)
                Dim b = en.Bounds
                If window.HasValue AndAlso (Not b.HasValue OrElse b.Value.MaxPoint.X < window.Value.MinPoint.X OrElse b.Value.MinPoint.X > window.Value.MaxPoint.X OrElse
                                            b.Value.MaxPoint.Y < window.Value.MinPoint.Y OrElse b.Value.MinPoint.Y > window.Value.MaxPoint.Y) Then Continue For
                Dim head = en.GetType().Name & " " & en.Handle.ToString() & " on " & en.Layer
                If TypeOf en Is DBText Then
                    lines.Add(head & ": " & DirectCast(en, DBText).TextString)
                ElseIf TypeOf en Is MText Then
                    lines.Add(head & ": " & DirectCast(en, MText).Text)
                ElseIf TypeOf en Is Table Then
                    Dim t = DirectCast(en, Table)
                    lines.Add(head & ", " & t.Rows.Count & " rows:")
                    For r = 0 To t.Rows.Count - 1
                        Dim row = r
                        lines.Add("  " & String.Join(" | ", Enumerable.Range(0, t.Columns.Count).Select(Function(c) t.Cells(row, c).TextString)))
                    Next
                Else
                    lines.Add(head)
                End If
            Next
            tr.Commit()
        End Using
        Try
            Dim dir = Path.GetDirectoryName(Path.GetFullPath(target))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllBytes(target, PdfBytes(lines))
            CommandLine.WriteLine("Plot written to " & target & ".")
        Catch ex As System.Exception
            CommandLine.WriteLine("Cannot write " & target & ": " & ex.Message)
        End Try
    End Sub
    Private Function Corner(p As Point3d) As String
        Return p.X.ToString("0.####", Globalization.CultureInfo.InvariantCulture) & "," & p.Y.ToString("0.####", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A plain PDF: letter pages of up to 60 lines of 9 pt Helvetica.</summary>
    Private Function PdfBytes(lines As List(Of String)) As Byte()
        Const perPage = 60
        Dim pages = Math.Max(1, (lines.Count + perPage - 1) \ perPage)
        Dim objs As New List(Of String)
        objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
        objs.Add("<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(0, pages).Select(Function(i) (4 + 2 * i) & " 0 R")) & "] /Count " & pages & " >>")
        objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>")
        For p = 0 To pages - 1
            Dim s As New StringBuilder("BT /F1 9 Tf 11 TL 36 756 Td" & vbLf)
            For Each l In lines.Skip(p * perPage).Take(perPage)
                s.Append("(" & New String(l.Select(Function(c) If(AscW(c) < 32 OrElse AscW(c) > 126, "?"c, c)).ToArray()).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
            Next
            s.Append("ET")
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * p) & " 0 R >>")
            objs.Add("<< /Length " & s.Length & " >>" & vbLf & "stream" & vbLf & s.ToString() & vbLf & "endstream")
        Next
        Dim out As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(out.Length)
            out.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = out.Length
        out.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            out.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        out.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return Encoding.ASCII.GetBytes(out.ToString())
    End Function

End Module
