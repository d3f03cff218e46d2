' Stand-in for AutoCAD itself: the host's own commands, made with the stand-in's API as a user would make things at
' AutoCAD's command line: BOX, PLINE, CIRCLE, EXTRUDE, SUBTRACT, UNION, MOVE, ROTATE, SCALE, ERASE, LIST, SAVEAS, SAVE,
' OPEN, NEW, NETLOAD, SCRIPT, SETVAR, -DWGUNITS, -INSERT, VPOINT, ZOOM, IMPORT (STEP files of box solids) and QUIT
' (-PLOT and -EXPORT: PlotCommands).
Imports System.Globalization
Imports System.IO
Imports Autodesk.AutoCAD.Colors
Imports OpenMode = Autodesk.AutoCAD.DatabaseServices.OpenMode

Public Module HostCommands

    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub Register()
        CommandLine.RegisterBuiltin("BOX", AddressOf Box)
        CommandLine.RegisterBuiltin("PLINE", AddressOf Pline)
        CommandLine.RegisterBuiltin("CIRCLE", AddressOf CircleCmd)
        CommandLine.RegisterBuiltin("EXTRUDE", AddressOf Extrude)
        CommandLine.RegisterBuiltin("SUBTRACT", AddressOf Subtract)
        CommandLine.RegisterBuiltin("UNION", AddressOf Union)
        CommandLine.RegisterBuiltin("MOVE", AddressOf MoveCmd)
        CommandLine.RegisterBuiltin("ROTATE", AddressOf RotateCmd)
        CommandLine.RegisterBuiltin("SCALE", AddressOf ScaleCmd)
        CommandLine.RegisterBuiltin("ERASE", AddressOf EraseCmd)
        CommandLine.RegisterBuiltin("LIST", AddressOf ListCmd)
        CommandLine.RegisterBuiltin("SAVEAS", AddressOf SaveAs)
        CommandLine.RegisterBuiltin("SAVE", Sub() SaveName(".dwg"))
        CommandLine.RegisterBuiltin("QSAVE", AddressOf QSave)
        CommandLine.RegisterBuiltin("OPEN", AddressOf OpenCmd)
        CommandLine.RegisterBuiltin("NEW", AddressOf NewCmd)
        CommandLine.RegisterBuiltin("NETLOAD", AddressOf NetLoadCmd)
        CommandLine.RegisterBuiltin("SCRIPT", AddressOf ScriptCmd)
        CommandLine.RegisterBuiltin("SETVAR", AddressOf SetVar)
        CommandLine.RegisterBuiltin("-DWGUNITS", AddressOf DwgUnits)
        CommandLine.RegisterBuiltin("-INSERT", AddressOf InsertCmd)
        CommandLine.RegisterBuiltin("INSERT", AddressOf InsertCmd)
        CommandLine.RegisterBuiltin("VPOINT", AddressOf VPoint)
        CommandLine.RegisterBuiltin("-VPOINT", AddressOf VPoint)
        CommandLine.RegisterBuiltin("ZOOM", AddressOf Zoom)
        ' REGEN does nothing here; in AutoCAD it regenerates the drawing's display.
        CommandLine.RegisterBuiltin("REGEN", Sub()
                                               End Sub)
        CommandLine.RegisterBuiltin("IMPORT", AddressOf ImportCmd)
        CommandLine.RegisterBuiltin("-IMPORT", AddressOf ImportCmd)
        CommandLine.RegisterBuiltin("QUIT", AddressOf Quit)
        CommandLine.RegisterBuiltin("EXIT", AddressOf Quit)
        PlotCommands.Register()
    End Sub

    Friend ReadOnly Property Doc As Document
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        End Get
    End Property
    Friend ReadOnly Property Ed As Editor
        Get
            Return Doc.Editor
        End Get
    End Property

    ''' <summary>Adds an entity to model space in its own transaction.</summary>
    Private Function AddToModel(e As Entity) As ObjectId
        Dim db = Doc.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
            Dim ms = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
            e.SetDatabaseDefaults(db)
            Dim id = ms.AppendEntity(e)
            tr.AddNewlyCreatedDBObject(e, True)
            tr.Commit()
            Return id
        End Using
    End Function

    Private Function Pick(message As String) As List(Of Entity)
        Dim r = Ed.GetSelection(New PromptSelectionOptions() With {.MessageForAdding = message})
        If r.Status <> PromptStatus.OK Then Return New List(Of Entity)
        Return r.Value.GetObjectIds().Select(Function(i) DirectCast(i.GetObject(OpenMode.ForWrite), Entity)).ToList()
    End Function

    ' ---------------- solids ----------------

    Private Sub Box()
        Dim p1 = Ed.GetPoint(New PromptPointOptions(vbLf & "Specify first corner: "))
        If p1.Status <> PromptStatus.OK Then Return
        Dim p2 = Ed.GetPoint(New PromptPointOptions(vbLf & "Specify other corner: ") With {.BasePoint = p1.Value, .UseBasePoint = True})
        If p2.Status <> PromptStatus.OK Then Return
        Dim a = p1.Value, b = p2.Value
        Dim h = b.Z - a.Z
        If Math.Abs(h) < 0.000000001 Then
            Dim hr = Ed.GetDistance(New PromptDistanceOptions(vbLf & "Specify height: ") With {.AllowZero = False})
            If hr.Status <> PromptStatus.OK Then Return
            h = hr.Value
        End If
        Dim dx = Math.Abs(b.X - a.X), dy = Math.Abs(b.Y - a.Y)
        If dx < 0.000000001 OrElse dy < 0.000000001 Then
            CommandLine.WriteLine("Box with no length or width.") : Return
        End If
        Dim s = New Solid3d()
        s.CreateBox(dx, dy, Math.Abs(h))
        s.TransformBy(Matrix3d.Displacement(New Vector3d((a.X + b.X) / 2, (a.Y + b.Y) / 2, a.Z + h / 2)))
        AddToModel(s)
    End Sub

    Private Sub Pline()
        Dim p0 = Ed.GetPoint(vbLf & "Specify start point: ")
        If p0.Status <> PromptStatus.OK Then Return
        Dim pts As New List(Of Point3d) From {p0.Value}
        Dim bulges As New List(Of Double)
        Dim arcMode = False
        Dim closed = False
        Do
            ' There are no Width, Halfwidth or Length options, and an arc can only be tangent to
            ' the segment before it, with no Undo in arc mode. AutoCAD's PLINE offers these, and
            ' its arc mode also takes Angle, CEnter, Radius and Second pt.
            Dim o = New PromptPointOptions(If(arcMode, vbLf & "Specify endpoint of arc or [Line/CLose]: ", vbLf & "Specify next point or [Arc/Close/Undo]: ")) With {.AllowNone = True, .BasePoint = pts.Last(), .UseBasePoint = True}
            If arcMode Then
                o.Keywords.Add("Line") : o.Keywords.Add("CLose")
            Else
                o.Keywords.Add("Arc") : o.Keywords.Add("Close") : o.Keywords.Add("Undo")
            End If
            Dim r = Ed.GetPoint(o)
            If r.Status = PromptStatus.None OrElse r.Status = PromptStatus.Cancel Then Exit Do
            If r.Status = PromptStatus.Keyword Then
                Select Case r.StringResult
                    Case "Arc" : arcMode = True
                    Case "Line" : arcMode = False
                    Case "Close", "CLose"
                        If arcMode AndAlso pts.Count >= 2 Then
                            bulges.Add(TangentBulge(pts, bulges, pts(0)))
                        Else
                            bulges.Add(0)
                        End If
                        closed = True : Exit Do
                    Case "Undo"
                        If pts.Count > 1 Then pts.RemoveAt(pts.Count - 1) : bulges.RemoveAt(bulges.Count - 1)
                End Select
                Continue Do
            End If
            bulges.Add(If(arcMode, TangentBulge(pts, bulges, r.Value), 0))
            pts.Add(r.Value)
        Loop
        If pts.Count < 2 Then Return
        While bulges.Count < pts.Count
            bulges.Add(0)
        End While
        Dim pl = New Polyline() With {.Elevation = pts(0).Z, .Closed = closed}
        For i = 0 To pts.Count - 1
            pl.AddVertexAt(i, New Point2d(pts(i).X, pts(i).Y), bulges(i), 0, 0)
        Next
        AddToModel(pl)
    End Sub

    ''' <summary>Bulge of an arc from the last point to p, tangent to the segment before it.</summary>
    Private Function TangentBulge(pts As List(Of Point3d), bulges As List(Of Double), p As Point3d) As Double
        Dim last = pts.Last()
        Dim tangent As Vector2d
        If pts.Count < 2 Then
            tangent = Vector2d.XAxis
        Else
            Dim prev = pts(pts.Count - 2)
            Dim chordPrev = New Vector2d(last.X - prev.X, last.Y - prev.Y)
            Dim bPrev = bulges(bulges.Count - 1)
            ' the end tangent of an arc turns from its chord by the half sweep
            tangent = chordPrev.RotateBy(2 * Math.Atan(bPrev))
        End If
        Dim chord = New Vector2d(p.X - last.X, p.Y - last.Y)
        Dim theta = Math.Atan2(tangent.CrossProduct(chord), tangent.DotProduct(chord))
        Return Math.Tan(theta / 2)
    End Function

    Private Sub CircleCmd()
        Dim c = Ed.GetPoint(vbLf & "Specify center point for circle: ")
        If c.Status <> PromptStatus.OK Then Return
        ' Only a centre with a radius or a diameter is offered; AutoCAD's CIRCLE also takes 3P, 2P
        ' and Ttr.
        Dim o = New PromptDistanceOptions(vbLf & "Specify radius of circle or [Diameter]: ") With {.AllowZero = False, .AllowNegative = False}
        o.Keywords.Add("Diameter")
        Dim r = Ed.GetDistance(o)
        Dim radius As Double
        If r.Status = PromptStatus.Keyword Then
            Dim d = Ed.GetDistance(New PromptDistanceOptions(vbLf & "Specify diameter of circle: ") With {.AllowZero = False, .AllowNegative = False})
            If d.Status <> PromptStatus.OK Then Return
            radius = d.Value / 2
        ElseIf r.Status = PromptStatus.OK Then
            radius = r.Value
        Else
            Return
        End If
        AddToModel(New Circle(c.Value, Vector3d.ZAxis, radius))
    End Sub

    Private Sub Extrude()
        Dim profiles = Pick("Select objects to extrude: ")
        If profiles.Count = 0 Then Return
        ' Only a height is asked and the taper is fixed at 0; AutoCAD's EXTRUDE also offers
        ' Direction, Path and Taper angle.
        Dim h = Ed.GetDistance(New PromptDistanceOptions(vbLf & "Specify height of extrusion: ") With {.AllowZero = False})
        If h.Status <> PromptStatus.OK Then Return
        Dim made = 0
        ' Each profile that yields a region is erased whatever DELOBJ holds; AutoCAD keeps or
        ' deletes it according to that variable.
        For Each p In profiles
            Dim regs As DBObjectCollection
            Try
                regs = Region.CreateFromCurves(New DBObjectCollection() From {p})
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                regs = New DBObjectCollection()
            End Try
            If regs.Count = 0 Then
                CommandLine.WriteLine("Object is not a closed profile: " & p.GetType().Name)
                Continue For
            End If
            For Each reg As Region In regs
                Dim s = New Solid3d()
                s.Extrude(reg, h.Value, 0)
                s.LayerId = p.LayerId
                AddToModel(s)
                made += 1
            Next
            ' DELOBJ: the profile is used up
            p.Erase()
        Next
        CommandLine.WriteLine(made & " solid(s) created.")
    End Sub

    Private Sub Subtract()
        Dim from = Pick("Select solids to subtract from: ").OfType(Of Solid3d)().ToList()
        If from.Count = 0 Then Return
        Dim tools = Pick("Select solids to subtract: ").OfType(Of Solid3d)().Where(Function(t) Not from.Contains(t)).ToList()
        If tools.Count = 0 Then Return
        Dim target = from(0)
        Try
            For Each other In from.Skip(1)
                target.BooleanOperation(BooleanOperationType.BoolUnite, other)
                other.Erase()
            Next
            For Each t In tools
                target.BooleanOperation(BooleanOperationType.BoolSubtract, t)
                t.Erase()
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            CommandLine.WriteLine("Modeling Operation Error: " & ex.Message)
        End Try
    End Sub

    Private Sub Union()
        Dim sols = Pick("Select objects: ").OfType(Of Solid3d)().ToList()
        If sols.Count < 2 Then Return
        For Each other In sols.Skip(1)
            sols(0).BooleanOperation(BooleanOperationType.BoolUnite, other)
            other.Erase()
        Next
    End Sub

    Private Sub MoveCmd()
        Dim ents = Pick("Select objects: ")
        If ents.Count = 0 Then Return
        Dim b = Ed.GetPoint(vbLf & "Specify base point: ")
        If b.Status <> PromptStatus.OK Then Return
        Dim t = Ed.GetPoint(New PromptPointOptions(vbLf & "Specify second point: ") With {.BasePoint = b.Value, .UseBasePoint = True})
        If t.Status <> PromptStatus.OK Then Return
        Dim m = Matrix3d.Displacement(b.Value.GetVectorTo(t.Value))
        For Each e In ents
            e.TransformBy(m)
        Next
    End Sub

    ''' <summary>ROTATE about the Z axis through a base point; the angle in degrees (AutoCAD's default units).</summary>
    Private Sub RotateCmd()
        Dim ents = Pick("Select objects: ")
        If ents.Count = 0 Then Return
        Dim b = Ed.GetPoint(vbLf & "Specify base point: ")
        If b.Status <> PromptStatus.OK Then Return
        Dim o = New PromptDoubleOptions(vbLf & "Specify rotation angle or [X/Y axis]: ")
        o.Keywords.Add("X") : o.Keywords.Add("Y")
        Dim axis = Vector3d.ZAxis
        Dim a = Ed.GetDouble(o)
        If a.Status = PromptStatus.Keyword Then
            axis = If(a.StringResult = "X", Vector3d.XAxis, Vector3d.YAxis)
            a = Ed.GetDouble(vbLf & "Specify rotation angle: ")
        End If
        If a.Status <> PromptStatus.OK Then Return
        ' The angle is always taken in degrees, whatever the drawing's angular units are, and the
        ' X/Y keywords turn the objects about those axes. AutoCAD's ROTATE turns only about Z,
        ' follows the angular units and offers Copy and Reference instead.
        Dim m = Matrix3d.Rotation(a.Value * Math.PI / 180, axis, b.Value)
        For Each e In ents
            e.TransformBy(m)
        Next
    End Sub

    Private Sub ScaleCmd()
        Dim ents = Pick("Select objects: ")
        If ents.Count = 0 Then Return
        Dim b = Ed.GetPoint(vbLf & "Specify base point: ")
        If b.Status <> PromptStatus.OK Then Return
        Dim f = Ed.GetDouble(New PromptDoubleOptions(vbLf & "Specify scale factor: ") With {.AllowZero = False, .AllowNegative = False})
        If f.Status <> PromptStatus.OK Then Return
        Dim m = Matrix3d.Scaling(f.Value, b.Value)
        For Each e In ents
            e.TransformBy(m)
        Next
    End Sub

    Private Sub EraseCmd()
        For Each e In Pick("Select objects: ")
            e.Erase()
        Next
    End Sub

    ''' <summary>LIST: what each selected entity is and holds.</summary>
    Private Sub ListCmd()
        For Each e In Pick("Select objects: ")
            CommandLine.WriteLine(String.Format(Inv, "{0,-12} Layer: ""{1}""  Handle = {2}", Autodesk.AutoCAD.Runtime.RXClass.GetClass(e.GetType()).DxfName, e.Layer, e.Handle))
            Try
                Dim x = e.GeometricExtents
                CommandLine.WriteLine("   Extents: " & x.MinPoint.ToString() & " - " & x.MaxPoint.ToString())
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
            Dim s = TryCast(e, Solid3d)
            If s IsNot Nothing Then
                Dim mp = s.MassProperties
                CommandLine.WriteLine(String.Format(Inv, "   Volume: {0:0.####}  Centroid: {1}", mp.Volume, mp.Centroid))
                Using b As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(s)
                    CommandLine.WriteLine(String.Format(Inv, "   Faces: {0}  Edges: {1}  Vertices: {2}", b.Faces.Count(), b.Edges.Count(), b.Vertices.Count()))
                End Using
            End If
            Dim c = TryCast(e, Curve)
            If c IsNot Nothing Then CommandLine.WriteLine(String.Format(Inv, "   Length: {0:0.####}  Area: {1:0.####}  Closed: {2}", c.GetDistanceAtParameter(c.EndParam), c.Area, c.Closed))
            Dim xd = e.XData
            If xd IsNot Nothing Then CommandLine.WriteLine("   XData: " & xd.ToString())
        Next
    End Sub

    ' ---------------- files ----------------

    ''' <summary>SAVEAS at the command line: the file format first (it gives the name's default extension), then the name.</summary>
    Private Sub SaveAs()
        ' This format line is fixed text, and the format chosen below only picks the default
        ' extension of the name.
        CommandLine.WriteLine("Current file format: AutoCAD 2018 Drawing")
        Dim o = New PromptKeywordOptions(vbLf & "Enter file format [R14(LT98&LT97)/2000(LT2000)/2004(LT2004)/2007(LT2007)/2010(LT2010)/2013(LT2013)/2018(LT2018)/Standards/DXF/Template] <2018>: ")
        For Each k In {"R14", "2000", "2004", "2007", "2010", "2013", "2018", "Standards", "DXF", "Template"}
            o.Keywords.Add(k)
        Next
        o.Keywords.Default = "2018"
        Dim f = Ed.GetKeywords(o)
        If f.Status <> PromptStatus.OK Then Return
        SaveName(If(f.StringResult = "DXF", ".dxf", If(f.StringResult = "Standards", ".dws", If(f.StringResult = "Template", ".dwt", ".dwg"))))
    End Sub

    Private Sub SaveName(ext As String)
        Dim db = Doc.Database
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Save drawing as <" & db.Filename & ">: "))
        If r.Status <> PromptStatus.OK Then Return
        Dim name = If(r.StringResult = "", db.Filename, r.StringResult)
        If name = "" Then name = Path.Combine(Directory.GetCurrentDirectory(), Path.GetFileName(Doc.Name))
        If Path.GetExtension(name) = "" Then name &= ext
        Try
            Dim dir = Path.GetDirectoryName(Path.GetFullPath(name))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            ' Every format choice, DXF and Template included, is written as a drawing of
            ' DwgVersion.Current; AutoCAD saves in the chosen release and writes a DXF file when
            ' DXF is chosen.
            db.SaveAs(Path.GetFullPath(name), DwgVersion.Current)
            CommandLine.WriteLine("Saved " & db.Filename)
        Catch ex As System.Exception
            CommandLine.WriteLine("Cannot save " & name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub QSave()
        Dim db = Doc.Database
        If db.Filename = "" Then
            SaveName(".dwg")
        Else
            db.Save()
        End If
    End Sub

    Private Sub OpenCmd()
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter name of drawing to open: "))
        If r.Status <> PromptStatus.OK OrElse r.StringResult = "" Then Return
        Try
            Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(Path.GetFullPath(r.StringResult))
            CommandLine.WriteLine("Opened " & r.StringResult)
        Catch ex As System.Exception
            CommandLine.WriteLine("Cannot open " & r.StringResult & ": " & ex.Message)
        End Try
    End Sub

    Private Sub NewCmd()
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter template file name or [. (for none)] <.>: "))
        If r.Status <> PromptStatus.OK Then Return
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add(If(r.StringResult = "" OrElse r.StringResult = ".", Nothing, r.StringResult))
    End Sub

    Private Sub NetLoadCmd()
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Assembly file name: "))
        If r.Status = PromptStatus.OK AndAlso r.StringResult <> "" Then Program.NetLoad(r.StringResult)
    End Sub

    Private Sub ScriptCmd()
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter script file name: "))
        If r.Status <> PromptStatus.OK OrElse r.StringResult = "" Then Return
        Dim f = r.StringResult
        If Not File.Exists(f) AndAlso File.Exists(f & ".scr") Then f &= ".scr"
        If Not File.Exists(f) Then
            CommandLine.WriteLine("Script file " & f & " not found.")
            Return
        End If
        CommandLine.RunScript(f)
    End Sub

    ''' <summary>-INSERT of a drawing file: *name inserts it exploded (the entities themselves), name as a block.</summary>
    Private Sub InsertCmd()
        ' The [?] listing is not handled: "?" is taken as a file name and ends in "Can't find
        ' file" only after the point, scale and angle have been asked. The name is always read as
        ' a drawing file, even when a block of that name is already defined, whereas AutoCAD uses
        ' the existing definition.
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter block name or [?]: "))
        If r.Status <> PromptStatus.OK OrElse r.StringResult = "" Then Return
        Dim exploded = r.StringResult.StartsWith("*")
        Dim f = FileNamed(r.StringResult.TrimStart("*"c))
        Dim p = Ed.GetPoint(vbLf & "Specify insertion point: ")
        If p.Status <> PromptStatus.OK Then Return
        ' A single uniform scale is asked; AutoCAD's -INSERT asks for separate X and Y scale
        ' factors.
        Dim sc = Ed.GetDouble(New PromptDoubleOptions(vbLf & "Specify scale factor <1>: ") With {.AllowNone = True, .AllowZero = False})
        Dim scale = If(sc.Status = PromptStatus.OK, sc.Value, 1.0)
        Dim rot = Ed.GetDouble(New PromptDoubleOptions(vbLf & "Specify rotation angle <0>: ") With {.AllowNone = True})
        Dim angle = If(rot.Status = PromptStatus.OK, rot.Value * Math.PI / 180, 0.0)
        If Not File.Exists(f) Then
            CommandLine.WriteLine("""" & f & """: Can't find file.")
            Return
        End If
        Dim src = New Database(False, True)
        src.ReadDwgFile(f, FileOpenMode.OpenForReadAndAllShare, False, "")
        Dim m = Matrix3d.Displacement(p.Value.GetAsVector()) * Matrix3d.Rotation(angle, Vector3d.ZAxis, Point3d.Origin) * Matrix3d.Scaling(scale, Point3d.Origin)
        Dim db = Doc.Database
        If exploded Then
            db.Insert(m, src, False)
        Else
            Dim name = Path.GetFileNameWithoutExtension(f)
            Dim btrId = db.Insert(name, src, False)
            AddToModel(New BlockReference(p.Value, btrId) With {.Rotation = angle, .ScaleFactors = New Scale3d(scale)})
        End If
    End Sub

    ' ---------------- settings ----------------

    Private Sub SetVar()
        Dim n = Ed.GetString(vbLf & "Enter variable name: ")
        If n.Status <> PromptStatus.OK OrElse n.StringResult = "" Then Return
        CommandLine.SetVariableInteractive(n.StringResult)
    End Sub

    ''' <summary>-DWGUNITS: drawing units (1 inches, 2 feet, 3 millimeters, 4 centimeters, 5 meters), display prompts,
    ''' and whether to scale the drawing's objects to the new units.</summary>
    Private Sub DwgUnits()
        Dim db = Doc.Database
        Dim u = Ed.GetInteger(New PromptIntegerOptions(vbLf & "Drawing units: 1=Inches 2=Feet 3=Millimeters 4=Centimeters 5=Meters <" & UnitCode(db.Insunits) & ">: ") With {.AllowNone = True})
        If u.Status = PromptStatus.Cancel Then Return
        Dim newUnits = If(u.Status = PromptStatus.OK, CodeUnit(u.Value), db.Insunits)
        ' These four answers are read and dropped, so the unit display, the precision and the
        ' insert settings stay as they were; in AutoCAD they set the drawing's display and
        ' insert-scaling variables.
        Ed.GetString(vbLf & "Unit display format <1>: ")
        Ed.GetString(vbLf & "Linear display precision <4>: ")
        Ed.GetString(vbLf & "Scale objects from other drawings upon insert? [Yes/No] <Yes>: ")
        Ed.GetString(vbLf & "Match INSUNITS to drawing units? [Yes/No] <Yes>: ")
        If newUnits <> db.Insunits Then
            Dim s = Ed.GetString(vbLf & "Scale objects in current drawing to reflect new units? [Yes/No] <Yes>: ")
            If s.Status = PromptStatus.OK AndAlso Not s.StringResult.StartsWith("N", StringComparison.OrdinalIgnoreCase) Then
                Dim f = UnitLength(db.Insunits) / UnitLength(newUnits)
                Dim m = Matrix3d.Scaling(f, Point3d.Origin)
                Dim ms = DirectCast(DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForRead), BlockTableRecord)
                For Each id As ObjectId In ms
                    DirectCast(id.GetObject(OpenMode.ForWrite), Entity).TransformBy(m)
                Next
            End If
        End If
        db.Insunits = newUnits
    End Sub
    Private Function UnitCode(u As UnitsValue) As Integer
        Select Case u
            Case UnitsValue.Feet : Return 2
            Case UnitsValue.Millimeters : Return 3
            Case UnitsValue.Centimeters : Return 4
            Case UnitsValue.Meters : Return 5
            Case Else : Return 1
        End Select
    End Function
    Private Function CodeUnit(c As Integer) As UnitsValue
        Select Case c
            Case 2 : Return UnitsValue.Feet
            Case 3 : Return UnitsValue.Millimeters
            Case 4 : Return UnitsValue.Centimeters
            Case 5 : Return UnitsValue.Meters
            Case Else : Return UnitsValue.Inches
        End Select
    End Function
    ''' <summary>Length of one unit in millimeters.</summary>
    Private Function UnitLength(u As UnitsValue) As Double
        Select Case u
            Case UnitsValue.Feet : Return 304.8
            Case UnitsValue.Millimeters : Return 1
            Case UnitsValue.Centimeters : Return 10
            Case UnitsValue.Meters : Return 1000
            Case Else : Return 25.4
        End Select
    End Function

    Private Sub VPoint()
        ' The view point is read and ignored, so the view never changes; AutoCAD sets the viewing
        ' direction from it.
        Ed.GetString(vbLf & "Specify a view point: ")
    End Sub
    Private Sub Zoom()
        ' The option is read and ignored; AutoCAD's ZOOM changes the displayed area.
        Ed.GetString(vbLf & "Enter an option [All/Center/Dynamic/Extents/Previous/Scale/Window/Object] <real time>: ")
    End Sub
    ''' <summary>
    ''' IMPORT of a STEP file in the stand-ins' plain form (stubs/PlainStep): each BLOCK becomes a box solid in model space,
    ''' in file order, its lengths converted to the drawing's units (INSUNITS). Any other file is refused.
    ''' </summary>
    Private Sub ImportCmd()
        Dim r = Ed.GetString(New PromptStringOptions(vbLf & "Enter import file name: ") With {.AllowSpaces = True})
        If r.Status <> PromptStatus.OK Then Return
        Dim f = FileNamed(r.StringResult.Trim().Trim(""""c))
        Dim inches As Boolean
        Dim blocks = If(File.Exists(f), PlainStep.Read(f, inches), Nothing)
        If blocks Is Nothing Then
            CommandLine.WriteLine("Import of " & r.StringResult.Trim() & " is not possible here: this AutoCAD stand-in reads only its own drawing files and STEP files of box solids (BLOCK).")
            Return
        End If
        Dim metres = {0.0, 0.0254, 0.3048, 1609.344, 0.001, 0.01, 1.0, 1000.0}
        Dim u = CInt(Doc.Database.Insunits)
        Dim k = If(u > 0 AndAlso u < metres.Length, If(inches, 0.0254, 0.001) / metres(u), 1.0)
        For Each b In blocks
            Dim s = New Solid3d()
            s.CreateBox(b.DX * k, b.DY * k, b.DZ * k)
            s.TransformBy(Matrix3d.Displacement(New Vector3d((b.X + b.DX / 2) * k, (b.Y + b.DY / 2) * k, (b.Z + b.DZ / 2) * k)))
            AddToModel(s)
        Next
        CommandLine.WriteLine("Import of " & r.StringResult.Trim() & ": " & blocks.Count & " solids.")
    End Sub

    ''' <summary>
    ''' The file a name given at the command line stands for. AutoCAD on Windows takes \ and / alike in a drive path (the
    ''' add-ins send C:/... for a file they wrote as C:\...); here each form is a name of its own, so a drive path not found
    ''' as given is looked for in the other form.
    ''' </summary>
    Private Function FileNamed(name As String) As String
        If File.Exists(name) OrElse Not Text.RegularExpressions.Regex.IsMatch(name, "^[A-Za-z]:[\\/]") Then Return name
        Return If({name.Replace("/", "\"), name.Replace("\", "/")}.FirstOrDefault(Function(n) File.Exists(n)), name)
    End Function
    Private Sub Quit()
        Autodesk.AutoCAD.ApplicationServices.Application.Quit()
    End Sub

End Module
