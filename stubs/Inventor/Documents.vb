' Stand-in for the Inventor API: part and assembly documents made by code. A part holds box-shaped solid bodies
' and sketches; an assembly holds occurrences of parts and sub-assemblies. Every document carries the iProperty
' sets Inventor gives it, has units of measure, saves to a plain text file (SaveAs) and, for assemblies, exports
' its bill of materials through Excel's automation object (CreateObject("Excel.Application")); a .dwg copy is the
' AutoCAD stand-in's drawing file.
Imports System.IO
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.DatabaseServices

Namespace Inventor

    Public Enum DocumentTypeEnum
        kUnknownDocumentObject = 12289
        kPartDocumentObject = 12290
        kAssemblyDocumentObject = 12291
        kDrawingDocumentObject = 12292
    End Enum

    Public Enum UnitsTypeEnum
        kDefaultDisplayLengthUnits = 11266
        kCentimeterLengthUnits = 11268
        kMillimeterLengthUnits = 11269
        kMeterLengthUnits = 11270
        kInchLengthUnits = 11272
        kFootLengthUnits = 11273
    End Enum

    Public Enum FileFormatEnum
        kMicrosoftExcelFormat = 1
        kTextFileTabDelimitedFormat = 2
    End Enum

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly _application As Application
        Private ReadOnly _items As New List(Of Document)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        ''' <summary>A new, unsaved document (FullFileName is empty until SaveAs), made active when visible.</summary>
        Public Function Add(documentType As DocumentTypeEnum, Optional templateFileName As String = "", Optional createVisible As Boolean = True) As Document
            Dim document As Document
            ' Only parts and assemblies can be made here, and templateFileName is ignored;
            ' Inventor also makes drawing and presentation documents and starts each from the
            ' given template.
            Select Case documentType
                Case DocumentTypeEnum.kPartDocumentObject
                    document = New PartDocument(_application)
                Case DocumentTypeEnum.kAssemblyDocumentObject
                    document = New AssemblyDocument(_application)
                Case Else
                    Throw New ArgumentException("Only part and assembly documents can be made.")
            End Select
            _items.Add(document)
            If createVisible Then document.Activate()
            Return document
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Document
            Get
                Return _items(index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public MustInherit Class Document
        Protected ReadOnly _application As Application
        Private ReadOnly _definition As ComponentDefinition

        Protected Sub New(application As Application, definition As ComponentDefinition)
            _application = application
            _definition = definition
            definition.Document = Me
            ' Only these three sets and five properties exist here, so asking for any other, such
            ' as Title in Inventor Summary Information or the Inventor Document Summary
            ' Information set, throws; Inventor gives every document more sets and properties.
            Dim tracking = PropertySets.Add("Design Tracking Properties")
            tracking.Add("", "Part Number")
            tracking.Add("", "Stock Number")
            tracking.Add("", "Description")
            PropertySets.Add("Inventor Summary Information").Add("", "Comments")
            PropertySets.Add("Inventor User Defined Properties")
        End Sub

        Public MustOverride ReadOnly Property DocumentType As DocumentTypeEnum
        Public Property FullFileName As String = ""
        Public ReadOnly Property FullDocumentName As String
            Get
                Return FullFileName
            End Get
        End Property
        Public ReadOnly Property PropertySets As New PropertySets
        Public ReadOnly Property UnitsOfMeasure As New UnitsOfMeasure
        Public ReadOnly Property DisplaySettings As New DisplaySettings
        Public ReadOnly Property ComponentDefinition As ComponentDefinition
            Get
                Return _definition
            End Get
        End Property

        Public Sub Activate()
            _application.Activate(Me)
        End Sub

        ''' <summary>
        ''' Writes the document as plain text: a header line, its units, material, iProperties and occurrences (their
        ''' files), then one SOLID line per visible body (name and range box in centimetres), parts of an assembly
        ''' included. A plain save also names the document. The start example (stubs/InventorHost) reads it back.
        ''' </summary>
        Public Sub SaveAs(fileName As String, saveCopyAs As Boolean)
            If fileName.EndsWith(".dwg", StringComparison.OrdinalIgnoreCase) Then
                SaveAsDrawing(fileName)
                Return
            End If
            ' Inventor writes its own part or assembly file here; this stub writes the text lines
            ' below, whatever the extension, unless it is .dwg.
            Using writer As New StreamWriter(fileName)
                writer.WriteLine("Inventor stand-in document " & Path.GetFileName(If(FullFileName = "", fileName, FullFileName)))
                writer.WriteLine("UNITS " & UnitsOfMeasure.LengthUnits.ToString())
                If TypeOf Me Is PartDocument Then writer.WriteLine("MATERIAL " & CType(Me, PartDocument).ComponentDefinition.Material.Name)
                For Each ps As PropertySet In PropertySets
                    For Each p As [Property] In ps
                        If CStr(p.Value) <> "" Then writer.WriteLine("PROPERTY " & ps.Name & "|" & p.Name & "|" & CStr(p.Value))
                    Next
                Next
                For Each occ As ComponentOccurrence In If(TryCast(Me, AssemblyDocument)?.ComponentDefinition.Occurrences, New ComponentOccurrences)
                    writer.WriteLine("OCCURRENCE " & occ.ReferencedDocumentDescriptor.ReferencedDocument.FullFileName)
                Next
                For Each line In SolidLines()
                    writer.WriteLine(line)
                Next
            End Using
            If Not saveCopyAs Then FullFileName = fileName
        End Sub

        ''' <summary>
        ''' Writes a .dwg copy as the drawing file the AutoCAD stand-in opens: each visible body a box solid in
        ''' model space, in the document's length units, from the last SOLID line to the first (SCIMCONNECT names
        ''' the first solid it finds after the connection file's last part).
        ''' </summary>
        Private Sub SaveAsDrawing(fileName As String)
            Dim db As New Acad.Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt = CType(tr.GetObject(db.BlockTableId, Acad.OpenMode.ForRead), Acad.BlockTable)
                Dim ms = CType(tr.GetObject(bt(Acad.BlockTableRecord.ModelSpace), Acad.OpenMode.ForWrite), Acad.BlockTableRecord)
                For Each line In Enumerable.Reverse(SolidLines())
                    ' SOLID name minX minY minZ maxX maxY maxZ, in centimetres
                    Dim v = line.Split(" "c).Reverse().Take(6).Reverse().Select(Function(t) UnitsOfMeasure.ConvertUnits(Double.Parse(t, Globalization.CultureInfo.InvariantCulture), UnitsTypeEnum.kCentimeterLengthUnits, UnitsTypeEnum.kDefaultDisplayLengthUnits)).ToArray()
                    Dim s As New Acad.Solid3d
                    s.SetDatabaseDefaults(db)
                    s.CreateBox(v(3) - v(0), v(4) - v(1), v(5) - v(2))
                    s.TransformBy(Matrix3d.Displacement(New Vector3d((v(0) + v(3)) / 2, (v(1) + v(4)) / 2, (v(2) + v(5)) / 2)))
                    ms.AppendEntity(s)
                    tr.AddNewlyCreatedDBObject(s, True)
                Next
                tr.Commit()
            End Using
            db.SaveAs(fileName, Acad.DwgVersion.Current)
        End Sub

        Friend MustOverride Function SolidLines() As List(Of String)
    End Class

    Public Class PartDocument
        Inherits Document
        Friend Sub New(application As Application)
            MyBase.New(application, New PartComponentDefinition)
        End Sub
        Public Overrides ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Return DocumentTypeEnum.kPartDocumentObject
            End Get
        End Property
        Public Shadows ReadOnly Property ComponentDefinition As PartComponentDefinition
            Get
                Return CType(MyBase.ComponentDefinition, PartComponentDefinition)
            End Get
        End Property
        Friend Overrides Function SolidLines() As List(Of String)
            Dim lines As New List(Of String)
            For Each body As SurfaceBody In ComponentDefinition.SurfaceBodies
                If body.Visible Then lines.Add(body.Describe())
            Next
            Return lines
        End Function
    End Class

    Public Class AssemblyDocument
        Inherits Document
        Friend Sub New(application As Application)
            MyBase.New(application, New AssemblyComponentDefinition)
        End Sub
        Public Overrides ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Return DocumentTypeEnum.kAssemblyDocumentObject
            End Get
        End Property
        Public Shadows ReadOnly Property ComponentDefinition As AssemblyComponentDefinition
            Get
                Return CType(MyBase.ComponentDefinition, AssemblyComponentDefinition)
            End Get
        End Property
        Friend Overrides Function SolidLines() As List(Of String)
            Dim lines As New List(Of String)
            For Each occ As ComponentOccurrence In ComponentDefinition.Occurrences
                If occ.Visible Then lines.AddRange(occ.ReferencedDocumentDescriptor.ReferencedDocument.SolidLines())
            Next
            Return lines
        End Function
    End Class

    Public Class DisplaySettings
        Public ReadOnly Property GroundPlaneSettings As New GroundPlaneSettings
    End Class

    Public Class GroundPlaneSettings
        Public Property FrontDirection As New UnitVector(0, -1, 0)
    End Class

    ''' <summary>Length units of a document; Inventor keeps lengths internally in centimetres.</summary>
    Public Class UnitsOfMeasure
        Public Property LengthUnits As UnitsTypeEnum = UnitsTypeEnum.kMillimeterLengthUnits

        Public Function GetStringFromType(unitsType As UnitsTypeEnum) As String
            Select Case Resolve(unitsType)
                Case UnitsTypeEnum.kCentimeterLengthUnits : Return "centimeter"
                Case UnitsTypeEnum.kMillimeterLengthUnits : Return "millimeter"
                Case UnitsTypeEnum.kMeterLengthUnits : Return "meter"
                Case UnitsTypeEnum.kInchLengthUnits : Return "inch"
                Case UnitsTypeEnum.kFootLengthUnits : Return "foot"
            End Select
            Throw New ArgumentException("Not a length unit: " & unitsType.ToString())
        End Function

        Public Function ConvertUnits(value As Double, fromUnits As UnitsTypeEnum, toUnits As UnitsTypeEnum) As Double
            Return value * Centimetres(Resolve(fromUnits)) / Centimetres(Resolve(toUnits))
        End Function

        Private Function Resolve(unitsType As UnitsTypeEnum) As UnitsTypeEnum
            Return If(unitsType = UnitsTypeEnum.kDefaultDisplayLengthUnits, LengthUnits, unitsType)
        End Function

        Private Shared Function Centimetres(unitsType As UnitsTypeEnum) As Double
            Select Case unitsType
                Case UnitsTypeEnum.kCentimeterLengthUnits : Return 1
                Case UnitsTypeEnum.kMillimeterLengthUnits : Return 0.1
                Case UnitsTypeEnum.kMeterLengthUnits : Return 100
                Case UnitsTypeEnum.kInchLengthUnits : Return 2.54
                Case UnitsTypeEnum.kFootLengthUnits : Return 30.48
            End Select
            Throw New ArgumentException("Not a length unit: " & unitsType.ToString())
        End Function
    End Class

    ''' <summary>The iProperty sets of a document by name; an unknown name throws, as in Inventor.</summary>
    Public Class PropertySets
        Implements IEnumerable
        Private ReadOnly _items As New List(Of PropertySet)
        Default Public ReadOnly Property Item(name As String) As PropertySet
            Get
                Dim found = _items.Find(Function(s) s.Name = name)
                If found Is Nothing Then Throw New ArgumentException("No property set named " & name)
                Return found
            End Get
        End Property
        Public Function Add(name As String) As PropertySet
            Dim newSet As New PropertySet(name)
            _items.Add(newSet)
            Return newSet
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class PropertySet
        Implements IEnumerable
        Private ReadOnly _items As New List(Of [Property])
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
        Default Public ReadOnly Property Item(name As String) As [Property]
            Get
                Dim found = _items.Find(Function(p) p.Name = name)
                If found Is Nothing Then Throw New ArgumentException("No property named " & name & " in " & Me.Name)
                Return found
            End Get
        End Property
        Public Function Add(propValue As Object, name As String) As [Property]
            If _items.Exists(Function(p) p.Name = name) Then Throw New ArgumentException("Property " & name & " exists already.")
            Dim prop As New [Property](name, propValue)
            _items.Add(prop)
            Return prop
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
        Public ReadOnly Property Name As String
        Public Property Value As Object
    End Class

    Public Class Material
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Property Name As String
    End Class

    Public MustInherit Class ComponentDefinition
        Public Property Document As Document
        Public ReadOnly Property SurfaceBodies As New SurfaceBodies
        Public ReadOnly Property Occurrences As New ComponentOccurrences
    End Class

    Public Class PartComponentDefinition
        Inherits ComponentDefinition
        Public Property Material As New Material("Generic")
        Public ReadOnly Property Sketches As New PlanarSketches

        Public ReadOnly Property HasMultipleSolidBodies As Boolean
            Get
                Return SurfaceBodies.Count > 1
            End Get
        End Property

        ''' <summary>Adds a box-shaped solid body between two corners given in centimetres.</summary>
        Public Function AddBox(name As String, minX As Double, minY As Double, minZ As Double, maxX As Double, maxY As Double, maxZ As Double) As SurfaceBody
            Dim body As New SurfaceBody(name, New Point(minX, minY, minZ), New Point(maxX, maxY, maxZ))
            SurfaceBodies.Add(body)
            Return body
        End Function
    End Class

    Public Class AssemblyComponentDefinition
        Inherits ComponentDefinition
        Public ReadOnly Property BOM As New BOM(Me)
    End Class

    Public Class SurfaceBodies
        Implements IEnumerable
        Private ReadOnly _items As New List(Of SurfaceBody)
        Friend Sub Add(body As SurfaceBody)
            _items.Add(body)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As SurfaceBody
            Get
                Return _items(index - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>A box-shaped body: six faces, its range box is the box itself.</summary>
    Public Class SurfaceBody
        Private ReadOnly _min As Point
        Private ReadOnly _max As Point
        Friend Sub New(name As String, min As Point, max As Point)
            Me.Name = name
            _min = min
            _max = max
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public Property IsSolid As Boolean = True
        Public ReadOnly Property Faces As New Faces(6)

        ''' <summary>A new box on each call, so callers may change its points.</summary>
        Public ReadOnly Property RangeBox As Box
            Get
                Return New Box(New Point(_min.X, _min.Y, _min.Z), New Point(_max.X, _max.Y, _max.Z))
            End Get
        End Property

        Friend ReadOnly Property Area As Double
            Get
                Dim x = _max.X - _min.X, y = _max.Y - _min.Y, z = _max.Z - _min.Z
                Return 2 * (x * y + y * z + z * x)
            End Get
        End Property

        Friend Function Describe() As String
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Return String.Format(inv, "SOLID {0} {1} {2} {3} {4} {5} {6}", Name, _min.X, _min.Y, _min.Z, _max.X, _max.Y, _max.Z)
        End Function
    End Class

    Public Class Faces
        Public Sub New(count As Integer)
            Me.Count = count
        End Sub
        Public ReadOnly Property Count As Integer
    End Class

    Public Class ComponentOccurrences
        Implements IEnumerable
        Private ReadOnly _items As New List(Of ComponentOccurrence)

        ''' <summary>Places a part or sub-assembly document in the assembly.</summary>
        Public Function Add(document As Document) As ComponentOccurrence
            ' This stub takes the document itself and places it with no position; Inventor's Add
            ' takes a file name and a placement matrix.
            Dim occ As New ComponentOccurrence(document)
            _items.Add(occ)
            Return occ
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ComponentOccurrence
            Get
                Return _items(index - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class DocumentDescriptor
        Friend Sub New(document As Document)
            ReferencedDocument = document
        End Sub
        Public ReadOnly Property ReferencedDocument As Document
        Public Property ReferenceMissing As Boolean = False
    End Class

    Public Class ComponentOccurrence
        Friend Sub New(document As Document)
            ReferencedDocumentDescriptor = New DocumentDescriptor(document)
            ' Every occurrence is named with :1, even when the same document is placed again;
            ' Inventor counts on with :2, :3 and so on.
            Name = Path.GetFileNameWithoutExtension(document.FullFileName) & ":1"
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property ReferencedDocumentDescriptor As DocumentDescriptor
        Public ReadOnly Property Definition As ComponentDefinition
            Get
                Return ReferencedDocumentDescriptor.ReferencedDocument.ComponentDefinition
            End Get
        End Property
        Public ReadOnly Property DefinitionDocumentType As DocumentTypeEnum
            Get
                Return ReferencedDocumentDescriptor.ReferencedDocument.DocumentType
            End Get
        End Property
        ''' <summary>The occurrences inside a sub-assembly; none for a part.</summary>
        Public ReadOnly Property SubOccurrences As ComponentOccurrences
            Get
                Return Definition.Occurrences
            End Get
        End Property
        Public ReadOnly Property MassProperties As MassProperties
            Get
                ' Only Area is given, summed over the definition's own bodies, hidden ones
                ' included, so an occurrence of a sub-assembly gets 0; Inventor also gives mass
                ' and volume and counts the parts inside a sub-assembly.
                Dim area As Double = 0
                For Each body As SurfaceBody In Definition.SurfaceBodies
                    area += body.Area
                Next
                Return New MassProperties(area)
            End Get
        End Property
    End Class

    Public Class MassProperties
        Friend Sub New(area As Double)
            Me.Area = area
        End Sub
        Public ReadOnly Property Area As Double
    End Class

    Public Class BOM
        Private ReadOnly _definition As AssemblyComponentDefinition
        Friend Sub New(definition As AssemblyComponentDefinition)
            _definition = definition
        End Sub
        Public Property StructuredViewFirstLevelOnly As Boolean = True
        Public Property PartsOnlyViewEnabled As Boolean = False
        Public ReadOnly Property BOMViews As New BOMViews(Me)

        ''' <summary>Every part under the assembly, sub-assemblies walked, each part once with its count.</summary>
        Friend Function PartCounts() As List(Of KeyValuePair(Of Document, Integer))
            Dim counts As New List(Of KeyValuePair(Of Document, Integer))
            CountParts(_definition.Occurrences, counts)
            Return counts
        End Function

        Private Shared Sub CountParts(occurrences As ComponentOccurrences, counts As List(Of KeyValuePair(Of Document, Integer)))
            For Each occ As ComponentOccurrence In occurrences
                If occ.DefinitionDocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                    CountParts(occ.SubOccurrences, counts)
                Else
                    Dim doc = occ.ReferencedDocumentDescriptor.ReferencedDocument
                    Dim i = counts.FindIndex(Function(p) p.Key Is doc)
                    If i < 0 Then counts.Add(New KeyValuePair(Of Document, Integer)(doc, 1)) Else counts(i) = New KeyValuePair(Of Document, Integer)(doc, counts(i).Value + 1)
                End If
            Next
        End Sub
    End Class

    Public Class BOMViews
        Private ReadOnly _bom As BOM
        Friend Sub New(bom As BOM)
            _bom = bom
        End Sub
        ''' <summary>"Parts Only" exists only while the BOM has it enabled; "Structured" always.</summary>
        Default Public ReadOnly Property Item(name As String) As BOMView
            Get
                If name = "Parts Only" AndAlso Not _bom.PartsOnlyViewEnabled Then Throw New ArgumentException("The Parts Only view is not enabled.")
                If name <> "Parts Only" AndAlso name <> "Structured" Then Throw New ArgumentException("No BOM view named " & name)
                Return New BOMView(_bom, name)
            End Get
        End Property
    End Class

    Public Class BOMView
        Private ReadOnly _bom As BOM
        Friend Sub New(bom As BOM, name As String)
            _bom = bom
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String

        ''' <summary>
        ''' Writes the part rows (item, part number, quantity, stock number, description). The Excel format goes
        ''' through Excel's automation object, as Inventor does; the tab-delimited format is written directly.
        ''' </summary>
        Public Sub Export(fileName As String, format As FileFormatEnum)
            ' Both views export the same part rows, with sub-assemblies walked through and
            ' StructuredViewFirstLevelOnly ignored; Inventor's Structured view lists
            ' sub-assemblies as rows of their own.
            Dim rows As New List(Of String()) From {New String() {"Item", "Part Number", "QTY", "Stock Number", "Description"}}
            Dim item As Integer = 0
            For Each pair In _bom.PartCounts()
                item += 1
                Dim tracking = pair.Key.PropertySets.Item("Design Tracking Properties")
                Dim partNumber = CStr(tracking.Item("Part Number").Value)
                If partNumber = "" Then partNumber = Path.GetFileNameWithoutExtension(pair.Key.FullFileName)
                rows.Add(New String() {CStr(item), partNumber, CStr(pair.Value), CStr(tracking.Item("Stock Number").Value), CStr(tracking.Item("Description").Value)})
            Next
            If format = FileFormatEnum.kMicrosoftExcelFormat Then
                Dim excel As Object = Microsoft.VisualBasic.Interaction.CreateObject("Excel.Application")
                Dim book As Object = excel.Workbooks.Add()
                For r As Integer = 0 To rows.Count - 1
                    For c As Integer = 0 To rows(r).Length - 1
                        book.ActiveSheet.Cells(r + 1, c + 1).Value = rows(r)(c)
                    Next
                Next
                book.SaveAs(fileName)
                book.Close(False)
                excel.Quit()
            Else
                File.WriteAllLines(fileName, rows.ConvertAll(Function(cells) String.Join(vbTab, cells)))
            End If
        End Sub
    End Class

End Namespace
