' Stand-in for the Solid Edge API (SolidEdgeFramework, SolidEdgeConstants, SolidEdgeGeometry): an application
' with documents made by code, each holding bodies and property sets, saved as a plain STEP file or a plain
' document file. Only the members the Solid Edge add-in calls.
Imports System.IO
Imports System.Text

Namespace SolidEdgeConstants
    Public Enum UnitTypeConstants
        igUnitDistance = 1
    End Enum
    Public Enum DocumentTypeConstants
        igPartDocument = 1
        igDraftDocument = 2
        igAssemblyDocument = 3
        igSheetMetalDocument = 4
    End Enum
End Namespace

Namespace SolidEdgeGeometry
    Public Class Face
    End Class
    Public Class Edge
    End Class
    Public Class Vertex
    End Class
End Namespace

Namespace SolidEdgeFramework

    ''' <summary>The running Solid Edge: its version, its open documents and the active one.</summary>
    Public Class Application
        Public Property Version As String = "226.00.00.00"
        ''' <summary>An install holds the STEP translator's settings (as installed) under its program folder, at the path the add-in reads.</summary>
        Public Sub New()
            Dim ini = "C:\Program Files\Siemens\Solid Edge 20" & Version.Substring(1, 2) & "\Preferences\Translators\STEP.ini"
            If Not File.Exists(ini) Then File.WriteAllText(ini, String.Join(vbCrLf, {"[STEP]", "Export Displayed Parts=Off", "Export Application Protocol=ap214", "Export Units=Millimeters", "Enable Logging=On", ""}))
        End Sub
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Documents As New Documents(Me)
        Public Property MRUSuspended As Boolean
        Public Property ActiveDocument As Object
        Public Sub SuspendMRU()
            MRUSuspended = True
        End Sub
        Public Sub ResumeMRU()
            MRUSuspended = False
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly _app As Application
        Private ReadOnly _docs As New List(Of SolidEdgeDocument)
        Friend Sub New(app As Application)
            _app = app
        End Sub
        ''' <summary>Adds a document made by code and makes it the active one.</summary>
        Public Function Add(doc As SolidEdgeDocument) As SolidEdgeDocument
            _docs.Add(doc)
            _app.ActiveDocument = doc
            Return doc
        End Function
        ''' <summary>Makes the open document of that path active, else reads the document file (see SolidEdgeDocument.Save) and adds it.</summary>
        Public Function Open(path As String) As Object
            For Each d In _docs
                If String.Equals(d.FullName, path, StringComparison.OrdinalIgnoreCase) Then _app.ActiveDocument = d : Return d
            Next
            If Not File.Exists(path) Then Throw New FileNotFoundException("No such document", path)
            Return Add(Read(path))
        End Function

        ''' <summary>
        ''' A document file: TYPE n, then PROPERTY set|name|value, BODY name x y z dx dy dz and, in an assembly,
        ''' OCCURRENCE file ox oy oz lines (the part's file beside the assembly or a full path).
        ''' </summary>
        Private Function Read(fileName As String) As SolidEdgeDocument
            Dim doc As SolidEdgeDocument = Nothing
            For Each line In File.ReadAllLines(fileName)
                Dim key = line.Split(" "c)(0)
                Dim rest = line.Substring(Math.Min(line.Length, key.Length + 1))
                Dim f = rest.Split(" "c)
                Select Case key
                    Case "TYPE"
                        Select Case CInt(rest)
                            Case 3 : doc = New SolidEdgeAssembly.AssemblyDocument(fileName)
                            Case 4 : doc = New SolidEdgePart.SheetMetalDocument(fileName, "")
                            Case Else : doc = New SolidEdgePart.PartDocument(fileName, "")
                        End Select
                    Case "PROPERTY"
                        Dim p = rest.Split("|"c)
                        Dim ps = doc.Properties(p(0))
                        Dim known = ps.Cast(Of [Property]).FirstOrDefault(Function(x) String.Equals(x.Name, p(1), StringComparison.OrdinalIgnoreCase))
                        If known IsNot Nothing Then known.Value = p(2) Else ps.Add(p(1), p(2))
                    Case "BODY"
                        Dim v = f.Skip(f.Length - 6).Select(Function(t) Double.Parse(t, Globalization.CultureInfo.InvariantCulture)).ToArray
                        doc.AddBody(String.Join(" ", f.Take(f.Length - 6)), v(0), v(1), v(2), v(3), v(4), v(5))
                    Case "OCCURRENCE"
                        Dim v = f.Skip(f.Length - 3).Select(Function(t) Double.Parse(t, Globalization.CultureInfo.InvariantCulture)).ToArray
                        Dim partFile = Path.Combine(Path.GetDirectoryName(fileName), String.Join(" ", f.Take(f.Length - 3)))
                        Dim part = If(_docs.FirstOrDefault(Function(d) String.Equals(d.FullName, partFile, StringComparison.OrdinalIgnoreCase)), Read(partFile))
                        CType(doc, SolidEdgeAssembly.AssemblyDocument).AddOccurrence(part, v(0), v(1), v(2))
                End Select
            Next
            Return doc
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _docs.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _docs.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A document: a part (1), an assembly (3) or a sheet-metal part (4). A part holds bodies; the
    ''' property sets are SummaryInformation, MechanicalModeling (Material) and Custom.
    ''' </summary>
    Public Class SolidEdgeDocument
        Public Property Type As Integer
        Public Property FullName As String = ""
        Public Property Properties As PropertySets
        Public Property UnitsOfMeasure As New UnitsOfMeasure
        Public ReadOnly Property Bodies As New List(Of Body)
        Public Property ReadOnlyAccess As Boolean
        Public Property IsClosed As Boolean
        ''' <summary>Set when the property editor was asked for.</summary>
        Public Property PropertiesEdited As Boolean

        Public Sub New(type As Integer, fullName As String, Optional material As String = "")
            Me.Type = type
            Me.FullName = fullName
            Properties = New PropertySets(Me)
            Properties.AddSet("SummaryInformation").Add("Title", IO.Path.GetFileNameWithoutExtension(fullName))
            Properties.AddSet("MechanicalModeling").Add("Material", material)
            Properties.AddSet("Custom")
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(FullName.Replace("\", "/"))
            End Get
        End Property

        ''' <summary>Adds a box-shaped body at the given corner with the given size.</summary>
        Public Function AddBody(name As String, x As Double, y As Double, z As Double, dx As Double, dy As Double, dz As Double) As Body
            Dim b As New Body With {.Name = name, .X = x, .Y = y, .Z = z, .DX = dx, .DY = dy, .DZ = dz}
            Bodies.Add(b)
            Return b
        End Function

        ''' <summary>The bodies shown in this document with their placement, as the STEP translator sees them.</summary>
        Public Overridable Function DisplayedBodies() As List(Of Body)
            Return Bodies.Where(Function(b) b.Visible).ToList
        End Function

        ''' <summary>
        ''' Saves under a new name: a .stp name runs the STEP translator on the displayed bodies,
        ''' any other name writes the document file.
        ''' </summary>
        Public Sub SaveAs(NewName As String)
            Dim ext = Path.GetExtension(NewName).ToLowerInvariant
            If ext = ".stp" OrElse ext = ".step" Then
                StepTranslator.Write(NewName, Me)
            Else
                FullName = NewName
                Save()
            End If
        End Sub

        ''' <summary>Writes the document file: its type, properties and bodies, one a line.</summary>
        Public Sub Save()
            If ReadOnlyAccess Then Throw New IOException("The document is open read-only: " & FullName)
            Dim sb As New StringBuilder
            sb.AppendLine("TYPE " & Type)
            For Each ps As Properties In Properties
                For Each p As [Property] In ps
                    sb.AppendLine("PROPERTY " & ps.Name & "|" & p.Name & "|" & CStr(p.Value))
                Next
            Next
            For Each b In Bodies
                sb.AppendLine("BODY " & b.ToString)
            Next
            For Each o As SolidEdgeAssembly.Occurrence In If(TryCast(Me, SolidEdgeAssembly.AssemblyDocument)?.Occurrences, New SolidEdgeAssembly.Occurrences)
                sb.AppendLine("OCCURRENCE " & String.Join(" ", {CType(o.OccurrenceDocument, SolidEdgeDocument).FullName, Body.F(o.OX), Body.F(o.OY), Body.F(o.OZ)}))
            Next
            Dim dir = Path.GetDirectoryName(FullName)
            If dir <> "" AndAlso Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllText(FullName, sb.ToString)
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False)
            If SaveChanges Then Save()
            IsClosed = True
        End Sub

        Public Sub SeekWriteAccess(Optional value As Boolean = True)
            ReadOnlyAccess = Not value
        End Sub

        Public Sub EditProperties()
            PropertiesEdited = True
        End Sub
    End Class

    ''' <summary>A box-shaped solid body: lower corner X, Y, Z and size DX, DY, DZ in inches.</summary>
    Public Class Body
        Public Property Name As String
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property DX As Double
        Public Property DY As Double
        Public Property DZ As Double
        Public Property Visible As Boolean = True
        Public Function MovedBy(ox As Double, oy As Double, oz As Double, newName As String) As Body
            Return New Body With {.Name = newName, .X = X + ox, .Y = Y + oy, .Z = Z + oz, .DX = DX, .DY = DY, .DZ = DZ, .Visible = Visible}
        End Function
        Public Overrides Function ToString() As String
            Return String.Join(" ", {Name, F(X), F(Y), F(Z), F(DX), F(DY), F(DZ)})
        End Function
        Friend Shared Function F(v As Double) As String
            Return v.ToString("0.0###", Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>The STEP translator: each displayed body a BLOCK at its placement, in inches, in the stand-ins' plain form (stubs/PlainStep).</summary>
    Public Module StepTranslator
        Public Sub Write(fileName As String, doc As SolidEdgeDocument)
            Dim dir = Path.GetDirectoryName(fileName)
            If dir <> "" AndAlso Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            PlainStep.Write(fileName, True, doc.DisplayedBodies().Select(Function(b) New PlainStep.Block With {.Name = b.Name, .X = b.X, .Y = b.Y, .Z = b.Z, .DX = b.DX, .DY = b.DY, .DZ = b.DZ}))
        End Sub
    End Module

    Public Class PropertySets
        Implements IEnumerable
        Private ReadOnly _sets As New List(Of Properties)
        Private ReadOnly _doc As SolidEdgeDocument
        Friend Sub New(doc As SolidEdgeDocument)
            _doc = doc
        End Sub
        Public Function AddSet(name As String) As Properties
            Dim p As New Properties(name)
            _sets.Add(p)
            Return p
        End Function
        Default Public ReadOnly Property Item(name As String) As Properties
            Get
                For Each s In _sets
                    If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
                Next
                Throw New ArgumentException("No property set named " & name)
            End Get
        End Property
        ''' <summary>Writes the properties back with the document.</summary>
        Public Sub Save()
            If _doc.FullName <> "" AndAlso Not _doc.ReadOnlyAccess Then _doc.Save()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _sets.GetEnumerator()
        End Function
    End Class

    Public Class Properties
        Implements IEnumerable
        Private ReadOnly _props As New List(Of [Property])
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Function Add(name As String, value As Object) As [Property]
            If _props.Any(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) Then
                Throw New ArgumentException("A property named " & name & " already exists")
            End If
            Dim np As New [Property] With {.Name = name, .Value = value}
            _props.Add(np)
            Return np
        End Function
        Default Public ReadOnly Property Item(name As String) As [Property]
            Get
                For Each p In _props
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("No property named " & name)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _props.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _props.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class UnitsOfMeasure
        Private ReadOnly _distance As New UnitOfMeasure With {.Units = 59}
        ''' <summary>Length units code: 17 is millimetres, 59 inches.</summary>
        Public Property DistanceUnits As Integer
            Get
                Return _distance.Units
            End Get
            Set(value As Integer)
                _distance.Units = value
            End Set
        End Property
        Public Function Item(unitType As SolidEdgeConstants.UnitTypeConstants) As UnitOfMeasure
            If unitType = SolidEdgeConstants.UnitTypeConstants.igUnitDistance Then Return _distance
            Throw New ArgumentException("Unit type not held: " & unitType.ToString)
        End Function
    End Class

    Public Class UnitOfMeasure
        Public Property Units As Integer
    End Class

End Namespace
