' Stand-in for the AutoCAD .NET API: the stand-in's own drawing file (XML), written by Database.SaveAs and read by
' ReadDwgFile. It holds layers, materials, registered applications, and the model-space entities the stand-in models
' (solids, regions, lines, arcs, circles, polylines, texts) with their layer, colour, material and XData. It is not the
' DWG format.
Imports System.Globalization
Imports System.Xml.Linq
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.DatabaseServices

    Friend Module DrawingFile
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Function D(x As Double) As String
            Return x.ToString("R", Inv)
        End Function
        Private Function P(x As Point3d) As String
            Return D(x.X) & " " & D(x.Y) & " " & D(x.Z)
        End Function
        Private Function V(x As Vector3d) As String
            Return D(x.X) & " " & D(x.Y) & " " & D(x.Z)
        End Function
        Private Function Nums(s As String) As Double()
            Return s.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(t) Double.Parse(t, Inv)).ToArray()
        End Function
        Private Function ColorText(c As Color) As String
            If c Is Nothing Then Return "bylayer"
            If c.IsByColor Then Return "rgb " & c.Red & " " & c.Green & " " & c.Blue
            If c.IsByLayer Then Return "bylayer"
            If c.IsByBlock Then Return "byblock"
            Return "aci " & c.ColorIndex
        End Function
        Private Function ParseColor(s As String) As Color
            If String.IsNullOrEmpty(s) OrElse s = "bylayer" Then Return Color.FromColorIndex(ColorMethod.ByLayer, 256)
            If s = "byblock" Then Return Color.FromColorIndex(ColorMethod.ByBlock, 0)
            Dim t = s.Split(" "c)
            If t(0) = "rgb" Then Return Color.FromRgb(CByte(t(1)), CByte(t(2)), CByte(t(3)))
            Return Color.FromColorIndex(ColorMethod.ByAci, CShort(t(1)))
        End Function

        ''' <summary>
        ''' Unlike AutoCAD's SaveAs, which keeps every block, layout and entity, this writes
        ''' model-space entities only, and only the types that EntityXml handles.
        ''' </summary>
        Public Sub Save(db As Database, fileName As String)
            Dim root = New XElement("drawing", New XAttribute("format", "AcadStandIn-1"))
            Dim lt = DirectCast(db.LayerTableId.Obj, LayerTable)
            For Each id As ObjectId In lt
                Dim l = DirectCast(id.Obj, LayerTableRecord)
                root.Add(New XElement("layer", New XAttribute("name", l.Name), New XAttribute("color", ColorText(l.Color)),
                                      New XAttribute("off", l.IsOff), New XAttribute("frozen", l.IsFrozen), New XAttribute("locked", l.IsLocked)))
            Next
            For Each e In DirectCast(db.MaterialDictionaryId.Obj, DBDictionary)
                root.Add(New XElement("material", New XAttribute("name", e.Key), New XAttribute("description", DirectCast(e.Value.Obj, Material).Description)))
            Next
            For Each id As ObjectId In DirectCast(db.RegAppTableId.Obj, RegAppTable)
                root.Add(New XElement("regapp", New XAttribute("name", DirectCast(id.Obj, RegAppTableRecord).Name)))
            Next
            For Each kv In db.HeaderVars
                root.Add(New XElement("var", New XAttribute("name", kv.Key), New XAttribute("value", Convert.ToString(kv.Value, Inv))))
            Next
            Dim ms = DirectCast(DirectCast(db.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            For Each id As ObjectId In ms
                Dim x = EntityXml(DirectCast(id.Obj, Entity))
                If x IsNot Nothing Then root.Add(x)
            Next
            root.Save(fileName)
        End Sub

        Private Function LoopXml(lp As ProfileLoop, name As String) As XElement
            If lp.IsCircle Then Return New XElement(name, New XAttribute("circle", D(lp.Center.X) & " " & D(lp.Center.Y) & " " & D(lp.Radius)))
            Return New XElement(name, New XAttribute("pts", String.Join(" ", lp.Pts.Select(Function(q, i) D(q.X) & " " & D(q.Y) & " " & D(lp.Bulges(i))))))
        End Function
        Private Function ParseLoop(x As XElement) As ProfileLoop
            If x.Attribute("circle") IsNot Nothing Then
                Dim c = Nums(x.Attribute("circle").Value)
                Return ProfileLoop.Circle(New Point2d(c(0), c(1)), c(2))
            End If
            Dim n = Nums(x.Attribute("pts").Value)
            Dim lp As New ProfileLoop()
            For i = 0 To n.Length - 1 Step 3
                lp.Pts.Add(New Point2d(n(i), n(i + 1))) : lp.Bulges.Add(n(i + 2))
            Next
            Return lp
        End Function

        Private Function EntityXml(e As Entity) As XElement
            Dim x As XElement
            Select Case True
                Case TypeOf e Is Solid3d
                    x = New XElement("solid")
                    For Each l In DirectCast(e, Solid3d).Lumps
                        Dim lx = New XElement("lump", New XAttribute("frame", String.Join(" ", l.Frame.ToArray().Select(Function(t) D(t)))), New XAttribute("z0", D(l.Z0)), New XAttribute("z1", D(l.Z1)))
                        lx.Add(LoopXml(l.Outer, "outer"))
                        For Each h In l.Holes
                            lx.Add(LoopXml(h, "hole"))
                        Next
                        x.Add(lx)
                    Next
                    For Each kv In DirectCast(e, Solid3d).FaceMaterials
                        If Not kv.Value.IsNull Then x.Add(New XElement("facematerial", New XAttribute("face", kv.Key), New XAttribute("name", DirectCast(kv.Value.Obj, Material).Name)))
                    Next
                Case TypeOf e Is Region
                    Dim r = DirectCast(e, Region)
                    ' A region with no outer loop is not written, so it is missing after Load.
                    If r.Outer Is Nothing Then Return Nothing
                    x = New XElement("region", New XAttribute("frame", String.Join(" ", r.Frame.ToArray().Select(Function(t) D(t)))))
                    x.Add(LoopXml(r.Outer, "outer"))
                    For Each h In r.Holes
                        x.Add(LoopXml(h, "hole"))
                    Next
                Case TypeOf e Is Line
                    Dim l = DirectCast(e, Line)
                    x = New XElement("line", New XAttribute("start", P(l.StartPoint)), New XAttribute("end", P(l.EndPoint)))
                Case TypeOf e Is Circle
                    Dim c = DirectCast(e, Circle)
                    x = New XElement("circle", New XAttribute("center", P(c.Center)), New XAttribute("normal", V(c.Normal)), New XAttribute("radius", D(c.Radius)))
                Case TypeOf e Is Arc
                    Dim a = DirectCast(e, Arc)
                    x = New XElement("arc", New XAttribute("center", P(a.Center)), New XAttribute("normal", V(a.Normal)), New XAttribute("radius", D(a.Radius)), New XAttribute("start", D(a.StartAngle)), New XAttribute("end", D(a.EndAngle)))
                Case TypeOf e Is Polyline
                    Dim pl = DirectCast(e, Polyline)
                    x = New XElement("polyline", New XAttribute("normal", V(pl.Normal)), New XAttribute("elevation", D(pl.Elevation)), New XAttribute("closed", pl.Closed),
                                     New XAttribute("pts", String.Join(" ", Enumerable.Range(0, pl.NumberOfVertices).Select(Function(i) D(pl.GetPoint2dAt(i).X) & " " & D(pl.GetPoint2dAt(i).Y) & " " & D(pl.GetBulgeAt(i))))))
                ' Attribute references and every entity type not listed here reach Case Else and
                ' are dropped, so they do not come back on Load, whereas a real drawing keeps
                ' them.
                Case TypeOf e Is DBText AndAlso Not TypeOf e Is AttributeReference
                    Dim t = DirectCast(e, DBText)
                    x = New XElement("text", New XAttribute("position", P(t.Position)), New XAttribute("height", D(t.Height)), New XAttribute("rotation", D(t.Rotation)), New XAttribute("value", t.TextString))
                Case Else
                    Return Nothing
            End Select
            ' Linetype, lineweight, visibility and transparency are not stored, so a reloaded
            ' entity gets this stub's defaults for them instead of the saved values a real drawing
            ' would keep.
            x.Add(New XAttribute("layer", e.Layer), New XAttribute("color", ColorText(e.Color)))
            If Not e.MaterialId.IsNull Then x.Add(New XAttribute("material", e.Material))
            Dim xd = e.XData
            If xd IsNot Nothing Then
                For Each tv In xd.AsArray()
                    Dim vtext = If(TypeOf tv.Value Is Point3d, P(DirectCast(tv.Value, Point3d)), Convert.ToString(tv.Value, Inv))
                    x.Add(New XElement("xdata", New XAttribute("code", tv.TypeCode), New XAttribute("type", If(tv.Value Is Nothing, "", tv.Value.GetType().Name)), New XAttribute("value", vtext)))
                Next
            End If
            Return x
        End Function

        Public Sub Load(db As Database, fileName As String)
            If Not IO.File.Exists(fileName) Then Throw New Runtime.Exception(Runtime.ErrorStatus.FileNotFound, fileName)
            Dim root As XElement
            Try
                ' read through a stream: a file name taken as a URI would have its \ turned into /
                Using s = IO.File.OpenRead(fileName)
                    root = XElement.Load(s)
                End Using
            Catch ex As Xml.XmlException
                Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidDwgVersion, "Not a drawing of this stand-in: " & fileName)
            End Try
            If db.BlockTableId.Obj IsNot Nothing AndAlso Not DirectCast(db.BlockTableId.Obj, BlockTable).Has(BlockTableRecord.ModelSpace) Then
                db.BuildDefaults()
            End If
            Dim lt = DirectCast(db.LayerTableId.Obj, LayerTable)
            For Each lx In root.Elements("layer")
                Dim name = lx.Attribute("name").Value
                Dim rec As LayerTableRecord
                If lt.Has(name) Then
                    rec = DirectCast(lt(name).Obj, LayerTableRecord)
                Else
                    rec = New LayerTableRecord() With {.Name = name} : lt.Add(rec)
                End If
                rec.Color = ParseColor(lx.Attribute("color").Value)
                rec.IsOff = CBool(lx.Attribute("off").Value) : rec.IsFrozen = CBool(lx.Attribute("frozen").Value) : rec.IsLocked = CBool(lx.Attribute("locked").Value)
            Next
            Dim md = DirectCast(db.MaterialDictionaryId.Obj, DBDictionary)
            For Each mx In root.Elements("material")
                Dim name = mx.Attribute("name").Value
                If Not md.Contains(name) Then md.SetAt(name, New Material() With {.Name = name, .Description = mx.Attribute("description").Value})
            Next
            Dim ra = DirectCast(db.RegAppTableId.Obj, RegAppTable)
            For Each rx In root.Elements("regapp")
                If Not ra.Has(rx.Attribute("name").Value) Then ra.Add(New RegAppTableRecord() With {.Name = rx.Attribute("name").Value})
            Next
            For Each vx In root.Elements("var")
                db.HeaderVars(vx.Attribute("name").Value) = vx.Attribute("value").Value
            Next
            Dim ms = DirectCast(DirectCast(db.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            For Each ex In root.Elements()
                Dim en = ParseEntity(ex, md)
                If en Is Nothing Then Continue For
                ms.AppendEntity(en)
                Dim layer = ex.Attribute("layer")
                If layer IsNot Nothing AndAlso lt.Has(layer.Value) Then en.LayerId = lt(layer.Value)
                en.Color = ParseColor(ex.Attribute("color")?.Value)
                Dim mat = ex.Attribute("material")
                If mat IsNot Nothing AndAlso md.Contains(mat.Value) Then en.MaterialId = md.GetAt(mat.Value)
                Dim xd = ex.Elements("xdata").Select(Function(t) New TypedValue(CInt(t.Attribute("code").Value), ParseValue(t.Attribute("type").Value, t.Attribute("value").Value))).ToArray()
                If xd.Length > 0 Then en.XData = New ResultBuffer(xd)
                en._isNew = False
            Next
        End Sub
        Private Function ParseValue(type As String, value As String) As Object
            Select Case type
                Case "Double" : Return Double.Parse(value, Inv)
                Case "Int16" : Return Short.Parse(value, Inv)
                Case "Int32" : Return Integer.Parse(value, Inv)
                Case "Point3d"
                    Dim n = Nums(value)
                    Return New Point3d(n(0), n(1), n(2))
                Case "" : Return Nothing
                Case Else : Return value
            End Select
        End Function
        Private Function ParseEntity(x As XElement, md As DBDictionary) As Entity
            Select Case x.Name.LocalName
                Case "solid"
                    Dim s As New Solid3d()
                    For Each lx In x.Elements("lump")
                        Dim l = New Lump With {.Frame = New Matrix3d(Nums(lx.Attribute("frame").Value)), .Z0 = Double.Parse(lx.Attribute("z0").Value, Inv), .Z1 = Double.Parse(lx.Attribute("z1").Value, Inv)}
                        l.Outer = ParseLoop(lx.Element("outer"))
                        l.Holes = lx.Elements("hole").Select(Function(h) ParseLoop(h)).ToList()
                        s.Lumps.Add(l)
                    Next
                    For Each fm In x.Elements("facematerial")
                        Dim name = fm.Attribute("name").Value
                        If md.Contains(name) Then s.FaceMaterials(CInt(fm.Attribute("face").Value)) = md.GetAt(name)
                    Next
                    Return s
                Case "region"
                    Return New Region() With {.Frame = New Matrix3d(Nums(x.Attribute("frame").Value)), .Outer = ParseLoop(x.Element("outer")), .Holes = x.Elements("hole").Select(Function(h) ParseLoop(h)).ToList()}
                Case "line"
                    Return New Line(New Point3d(Nums(x.Attribute("start").Value)), New Point3d(Nums(x.Attribute("end").Value)))
                Case "circle"
                    Return New Circle(New Point3d(Nums(x.Attribute("center").Value)), New Vector3d(Nums(x.Attribute("normal").Value)), Double.Parse(x.Attribute("radius").Value, Inv))
                Case "arc"
                    Return New Arc(New Point3d(Nums(x.Attribute("center").Value)), New Vector3d(Nums(x.Attribute("normal").Value)), Double.Parse(x.Attribute("radius").Value, Inv), Double.Parse(x.Attribute("start").Value, Inv), Double.Parse(x.Attribute("end").Value, Inv))
                Case "polyline"
                    Dim pl = New Polyline() With {.Normal = New Vector3d(Nums(x.Attribute("normal").Value)), .Elevation = Double.Parse(x.Attribute("elevation").Value, Inv), .Closed = CBool(x.Attribute("closed").Value)}
                    Dim n = Nums(x.Attribute("pts").Value)
                    For i = 0 To n.Length - 1 Step 3
                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(n(i), n(i + 1)), n(i + 2), 0, 0)
                    Next
                    Return pl
                Case "text"
                    Return New DBText() With {.Position = New Point3d(Nums(x.Attribute("position").Value)), .Height = Double.Parse(x.Attribute("height").Value, Inv), .Rotation = Double.Parse(x.Attribute("rotation").Value, Inv), .TextString = x.Attribute("value").Value}
                Case Else
                    Return Nothing
            End Select
        End Function
    End Module

End Namespace
