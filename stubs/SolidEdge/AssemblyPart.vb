' Stand-in for the Solid Edge API (SolidEdgeAssembly, SolidEdgePart): assemblies of occurrences and
' sheet-metal parts with a flat pattern written as a plain DXF. Only the members the add-in calls.
Imports System.IO
Imports System.Text
Imports SolidEdgeFramework

Namespace SolidEdgeAssembly

    Public Class AssemblyDocument
        Inherits SolidEdgeDocument
        Public ReadOnly Property Occurrences As New Occurrences
        Public Sub New(fullName As String)
            MyBase.New(3, fullName)
        End Sub
        ''' <summary>Places a part or subassembly; occurrences are named "file:n" in placing order.</summary>
        Public Function AddOccurrence(doc As SolidEdgeDocument, Optional ox As Double = 0, Optional oy As Double = 0, Optional oz As Double = 0) As Occurrence
            Dim n = Occurrences.Cast(Of Occurrence).Count(Function(o) o.OccurrenceDocument Is doc) + 1
            Dim occ As New Occurrence With {.Name = doc.Name & ":" & n, .OccurrenceDocument = doc, .OX = ox, .OY = oy, .OZ = oz}
            Occurrences.Add(occ)
            Return occ
        End Function
        ''' <summary>The bodies of every visible occurrence, moved to where the occurrence places them.</summary>
        Public Overrides Function DisplayedBodies() As List(Of Body)
            Dim list As New List(Of Body)
            For Each occ As Occurrence In Occurrences
                If Not occ.Visible Then Continue For
                Dim doc As SolidEdgeDocument = occ.OccurrenceDocument
                For Each b In doc.DisplayedBodies()
                    list.Add(b.MovedBy(occ.OX, occ.OY, occ.OZ, Path.GetFileNameWithoutExtension(doc.Name)))
                Next
            Next
            Return list
        End Function
    End Class

    Public Class Occurrences
        Implements IEnumerable
        Private ReadOnly _items As New List(Of Occurrence)
        Friend Sub Add(o As Occurrence)
            _items.Add(o)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        ''' <summary>One-based, as in Solid Edge.</summary>
        Public Function Item(index As Integer) As Occurrence
            Return _items(index - 1)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Occurrence
        Public Property Name As String
        Public Property OccurrenceDocument As Object
        Public Property Visible As Boolean = True
        Public Property OX As Double
        Public Property OY As Double
        Public Property OZ As Double
    End Class

    ''' <summary>
    ''' This stub has no members, whereas Solid Edge's SubOccurrences is a collection with Count and
    ''' Item.
    ''' </summary>
    Public Class SubOccurrences
    End Class

    Public Class SubOccurrence
    End Class

End Namespace

Namespace SolidEdgePart

    Public Class PartDocument
        Inherits SolidEdgeDocument
        Public Sub New(fullName As String, material As String)
            MyBase.New(1, fullName, material)
        End Sub
    End Class

    ''' <summary>A sheet-metal part: its first body is the formed part, the flat pattern its unfolded outline.</summary>
    Public Class SheetMetalDocument
        Inherits SolidEdgeDocument
        Public ReadOnly Property FlatPatternModels As New FlatPatternModels
        Public ReadOnly Property Models As Models
        Public Sub New(fullName As String, material As String)
            MyBase.New(4, fullName, material)
            Models = New Models(Me)
        End Sub
        ''' <summary>Adds the flat pattern: an outline of the given width and length.</summary>
        Public Sub AddFlatPattern(width As Double, length As Double)
            FlatPatternModels.Add(New FlatPatternModel With {.Width = width, .Length = length})
        End Sub
    End Class

    Public Class FlatPatternModels
        Private ReadOnly _items As New List(Of FlatPatternModel)
        Friend Sub Add(m As FlatPatternModel)
            _items.Add(m)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Function Item(index As Integer) As FlatPatternModel
            Return _items(index - 1)
        End Function
    End Class

    Public Class FlatPatternModel
        Public Property Width As Double
        Public Property Length As Double
        Public Property IsActive As Boolean
        Public ReadOnly Property Body As New Body
        Public Sub MakeActive()
            IsActive = True
        End Sub
    End Class

    Public Class Models
        Private ReadOnly _doc As SheetMetalDocument
        Private ReadOnly _model As New Model
        Friend Sub New(doc As SheetMetalDocument)
            _doc = doc
        End Sub
        Public Function Item(index As Integer) As Model
            If index <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Return _model
        End Function
        ''' <summary>Writes the flat pattern's outline as a closed polyline in a plain DXF file.</summary>
        Public Sub SaveAsFlatDXFEx(FileName As String, FaceToOrient As Object, EdgeToOrient As Object, VertexToOrient As Object, bUseFlatPattern As Boolean)
            ' The orientation face, edge and vertex and bUseFlatPattern are ignored in this stub,
            ' which always writes the first flat pattern's width-by-length rectangle, whereas
            ' Solid Edge flattens the model by the given face, edge and vertex when
            ' bUseFlatPattern is False.
            If _doc.FlatPatternModels.Count = 0 Then Throw New InvalidOperationException("The part has no flat pattern")
            Dim fp = _doc.FlatPatternModels.Item(1)
            Dim pts = {(0.0, 0.0), (fp.Length, 0.0), (fp.Length, fp.Width), (0.0, fp.Width)}
            Dim sb As New StringBuilder
            sb.Append("0" & vbLf & "SECTION" & vbLf & "2" & vbLf & "ENTITIES" & vbLf)
            sb.Append("0" & vbLf & "LWPOLYLINE" & vbLf & "8" & vbLf & "0" & vbLf & "90" & vbLf & "4" & vbLf & "70" & vbLf & "1" & vbLf)
            For Each p In pts
                sb.Append("10" & vbLf & Body.F(p.Item1) & vbLf & "20" & vbLf & Body.F(p.Item2) & vbLf)
            Next
            sb.Append("0" & vbLf & "ENDSEC" & vbLf & "0" & vbLf & "EOF" & vbLf)
            File.WriteAllText(FileName, sb.ToString)
        End Sub
    End Class

    Public Class Model
        Public Property IsActive As Boolean
        Public Sub MakeActive()
            IsActive = True
        End Sub
    End Class

End Namespace
