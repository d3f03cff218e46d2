' Shared by the stand-ins (not part of any vendor's API): the one plain form of STEP file they exchange. The Solid Edge
' and SolidWorks stand-ins export their bodies in it and the AutoCAD stand-in's IMPORT reads it (the file is compiled
' into each). An ISO-10303-21 file, one entity a line, whose DATA section holds one length unit (inch or millimetre);
' per body, a placement (its lower corner, z and x axes), a BLOCK solid of its size and a MANIFOLD_SOLID_BREP naming it
' after the body; and last one ADVANCED_BREP_SHAPE_REPRESENTATION listing those solids in body order.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module PlainStep

    ''' <summary>A box solid: name, lower corner and size, in the file's length unit.</summary>
    Friend Class Block
        Public Name As String
        Public X, Y, Z, DX, DY, DZ As Double
    End Class

    Private Function F(v As Double) As String
        Return v.ToString("0.0#####", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes the blocks (in body order, as the shape representation lists them); lastFirst writes their entities from
    ''' the last body to the first, as a writer may order its entities its own way.
    ''' </summary>
    Friend Sub Write(fileName As String, inches As Boolean, blocks As IEnumerable(Of Block), Optional lastFirst As Boolean = False)
        Dim sb As New StringBuilder
        sb.AppendLine("ISO-10303-21;")
        sb.AppendLine("HEADER;")
        sb.AppendLine("FILE_DESCRIPTION(('STEP AP203'),'2;1');")
        sb.AppendLine("FILE_NAME('" & Path.GetFileName(fileName.Replace("\", "/")).Replace("'", "''") & "','" & Date.Now.ToString("yyyy-MM-ddTHH:mm:ss") & "',(''),(''),'','','');")
        sb.AppendLine("FILE_SCHEMA(('CONFIG_CONTROL_DESIGN'));")
        sb.AppendLine("ENDSEC;")
        sb.AppendLine("DATA;")
        sb.AppendLine(If(inches, "#1=(CONVERSION_BASED_UNIT('INCH',$)LENGTH_UNIT()NAMED_UNIT(*));", "#1=(LENGTH_UNIT()NAMED_UNIT(*)SI_UNIT(.MILLI.,.METRE.));"))
        Dim n = 2
        Dim bodies As New List(Of String)
        Dim solids As New List(Of String)
        For Each b In blocks
            bodies.Add(String.Join(vbCrLf, {
                String.Format("#{0}=CARTESIAN_POINT('',({1},{2},{3}));", n, F(b.X), F(b.Y), F(b.Z)),
                String.Format("#{0}=DIRECTION('',(0.,0.,1.));", n + 1),
                String.Format("#{0}=DIRECTION('',(1.,0.,0.));", n + 2),
                String.Format("#{0}=AXIS2_PLACEMENT_3D('',#{1},#{2},#{3});", n + 3, n, n + 1, n + 2),
                String.Format("#{0}=BLOCK('{1}',#{2},{3},{4},{5});", n + 4, b.Name.Replace("'", "''"), n + 3, F(b.DX), F(b.DY), F(b.DZ)),
                String.Format("#{0}=MANIFOLD_SOLID_BREP('{1}',#{2});", n + 5, b.Name.Replace("'", "''"), n + 4)}))
            solids.Add("#" & (n + 5))
            n += 6
        Next
        If lastFirst Then bodies.Reverse()
        For Each body In bodies
            sb.AppendLine(body)
        Next
        sb.AppendLine(String.Format("#{0}=ADVANCED_BREP_SHAPE_REPRESENTATION('',({1}),#1);", n, String.Join(",", solids)))
        sb.AppendLine("ENDSEC;")
        sb.AppendLine("END-ISO-10303-21;")
        File.WriteAllText(fileName, sb.ToString)
    End Sub

    ''' <summary>
    ''' The blocks of a file in that form, in file order, with its unit (inches or not); Nothing when the file is in
    ''' any other form.
    ''' </summary>
    Friend Function Read(fileName As String, ByRef inches As Boolean) As List(Of Block)
        Dim entities As New Dictionary(Of String, String)
        Dim order As New List(Of String)
        For Each m As Match In Regex.Matches(File.ReadAllText(fileName), "(#\d+)\s*=\s*([^;]*);")
            entities(m.Groups(1).Value) = m.Groups(2).Value.Trim()
            order.Add(m.Groups(1).Value)
        Next
        Dim units = entities.Values.Where(Function(e) e.Contains("LENGTH_UNIT(")).ToList
        If units.Count <> 1 Then Return Nothing
        inches = units(0).Contains("'INCH'")
        If Not inches AndAlso Not units(0).Contains("SI_UNIT(.MILLI.,.METRE.)") Then Return Nothing
        Dim blocks As New List(Of Block)
        For Each id In order
            Dim e = entities(id)
            Dim name = Regex.Match(e, "^([A-Z_0-9]+)\(").Groups(1).Value
            If name = "BLOCK" Then
                Dim m = Regex.Match(e, "^BLOCK\('((?:[^']|'')*)',(#\d+),([^,]+),([^,]+),([^,)]+)\)$")
                If Not m.Success OrElse Not entities.ContainsKey(m.Groups(2).Value) Then Return Nothing
                Dim place = Regex.Match(entities(m.Groups(2).Value), "^AXIS2_PLACEMENT_3D\('[^']*',(#\d+),(#\d+),(#\d+)\)$")
                If Not place.Success OrElse entities(place.Groups(2).Value) <> "DIRECTION('',(0.,0.,1.))" OrElse
                   entities(place.Groups(3).Value) <> "DIRECTION('',(1.,0.,0.))" Then Return Nothing
                Dim p = Regex.Match(entities(place.Groups(1).Value), "^CARTESIAN_POINT\('[^']*',\(([^,]+),([^,]+),([^,)]+)\)\)$")
                If Not p.Success Then Return Nothing
                Dim v = Function(g As Group) Double.Parse(g.Value, CultureInfo.InvariantCulture)
                blocks.Add(New Block With {.Name = m.Groups(1).Value.Replace("''", "'"), .X = v(p.Groups(1)), .Y = v(p.Groups(2)), .Z = v(p.Groups(3)),
                                           .DX = v(m.Groups(3)), .DY = v(m.Groups(4)), .DZ = v(m.Groups(5))})
            ElseIf Not {"CARTESIAN_POINT", "DIRECTION", "AXIS2_PLACEMENT_3D", "MANIFOLD_SOLID_BREP", "ADVANCED_BREP_SHAPE_REPRESENTATION"}.Contains(name) AndAlso Not e.Contains("LENGTH_UNIT(") Then
                Return Nothing
            End If
        Next
        Return If(blocks.Count = 0, Nothing, blocks)
    End Function

End Module
