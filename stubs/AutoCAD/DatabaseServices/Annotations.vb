' Stand-in for the AutoCAD .NET API: annotation and reference entities (DBText, MText, attributes, BlockReference,
' Hatch, Table, MPolygon, Solid), keeping their properties and placing their geometry.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum TextHorizontalMode
        TextLeft = 0
        TextCenter = 1
        TextRight = 2
        TextAlign = 3
        TextMid = 4
        TextFit = 5
    End Enum
    Public Enum TextVerticalMode
        TextBase = 0
        TextBottom = 1
        TextVerticalMid = 2
        TextTop = 3
    End Enum
    Public Enum AttachmentPoint
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        MiddleLeft = 4
        MiddleCenter = 5
        MiddleRight = 6
        BottomLeft = 7
        BottomCenter = 8
        BottomRight = 9
        BaseLeft = 10
        BaseCenter = 11
        BaseRight = 12
    End Enum

    Public Class DBText
        Inherits Entity
        Public Property TextString As String = ""
        Public Property Position As Point3d
        Public Property AlignmentPoint As Point3d
        Public Property Height As Double = 0.2
        Public Property WidthFactor As Double = 1
        Public Property Rotation As Double
        Public Property Oblique As Double
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Thickness As Double
        Public Property TextStyleId As ObjectId
        Public Property TextStyleName As String = "Standard"
        Public Property HorizontalMode As TextHorizontalMode
        Public Property VerticalMode As TextVerticalMode
        Public Property Justify As AttachmentPoint = AttachmentPoint.BaseLeft
        Public Property IsMirroredInX As Boolean
        Public Property IsMirroredInY As Boolean
        Public ReadOnly Property IsDefaultAlignment As Boolean
            Get
                Return HorizontalMode = TextHorizontalMode.TextLeft AndAlso VerticalMode = TextVerticalMode.TextBase
            End Get
        End Property
        ''' <summary>
        ''' Empty in this stub, so Position is never recomputed from AlignmentPoint for non-default
        ''' alignments; AutoCAD's call sets it from the justification and the alignment point.
        ''' </summary>
        Public Sub AdjustAlignment(db As Database)
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim dir = New Vector3d(Math.Cos(Rotation), Math.Sin(Rotation), 0).TransformBy(m)
            Height *= Vector3d.YAxis.TransformBy(m).Length
            Position = Position.TransformBy(m) : AlignmentPoint = AlignmentPoint.TransformBy(m)
            Normal = Normal.TransformBy(m).GetNormal()
            Rotation = New Vector2d(dir.X, dir.Y).Angle
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Dim w = Height * WidthFactor * 0.8 * Math.Max(1, TextString.Length)
            Dim x = New Vector3d(Math.Cos(Rotation), Math.Sin(Rotation), 0), y = New Vector3d(-Math.Sin(Rotation), Math.Cos(Rotation), 0)
            Return New List(Of Point3d) From {Position, Position + x * w, Position + y * Height, Position + x * w + y * Height}
        End Function
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(DirectCast(Clone(), DBText))
        End Sub
    End Class

    Public Class MText
        Inherits Entity
        Public Property Contents As String = ""
        Public ReadOnly Property Text As String
            Get
                Return Contents
            End Get
        End Property
        Public Property Location As Point3d
        Public Property TextHeight As Double = 0.2
        Public Property Width As Double
        Public Property Height As Double
        Public Property Rotation As Double
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Direction As Vector3d = Vector3d.XAxis
        Public Property Attachment As AttachmentPoint = AttachmentPoint.TopLeft
        Public Property TextStyleId As ObjectId
        Public Property LineSpacingFactor As Double = 1
        Public Property BackgroundFill As Boolean
        Public Property UseBackgroundColor As Boolean
        Public Property BackgroundScaleFactor As Double = 1.5
        Public ReadOnly Property ActualHeight As Double
            Get
                ' Estimated as TextHeight times 1.6 per line, counting \P and line feeds as
                ' breaks, so height 0.2 with "a\Pb" gives 0.64; AutoCAD measures the laid-out text
                ' instead.
                Return TextHeight * Math.Max(1, Contents.Split({"\P", vbLf}, StringSplitOptions.None).Length) * 1.6
            End Get
        End Property
        Public ReadOnly Property ActualWidth As Double
            Get
                Return TextHeight * 0.8 * Contents.Split({"\P", vbLf}, StringSplitOptions.None).Max(Function(s) s.Length)
            End Get
        End Property
        ''' <summary>
        ''' Only Location, Direction and Normal change, and TextHeight and Width keep their values
        ''' under a scaling matrix; AutoCAD scales them with the transform.
        ''' </summary>
        Public Overrides Sub TransformBy(m As Matrix3d)
            Location = Location.TransformBy(m) : Direction = Direction.TransformBy(m).GetNormal() : Normal = Normal.TransformBy(m).GetNormal()
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {Location, Location + Direction * ActualWidth - Normal.CrossProduct(Direction) * ActualHeight}
        End Function
        ''' <summary>
        ''' Gives a single DBText holding the raw Contents, with format codes and breaks included
        ''' and no rotation; AutoCAD splits the text into separate pieces by line and format.
        ''' </summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(New DBText() With {.TextString = Contents, .Position = Location, .Height = TextHeight, .LayerId = LayerId, .Color = Color})
        End Sub
    End Class

    Public Class AttributeDefinition
        Inherits DBText
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, text As String, tag As String, prompt As String, style As ObjectId)
            Me.Position = position : TextString = text : Me.Tag = tag : Me.Prompt = prompt : TextStyleId = style
        End Sub
        Public Property Tag As String = ""
        Public Property Prompt As String = ""
        Public Property Invisible As Boolean
        Public Property Constant As Boolean
        Public Property Preset As Boolean
        Public Property Verifiable As Boolean
        Public Property LockPositionInBlock As Boolean
    End Class

    Public Class AttributeReference
        Inherits DBText
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, text As String, tag As String, style As ObjectId)
            Me.Position = position : TextString = text : Me.Tag = tag : TextStyleId = style
        End Sub
        Public Property Tag As String = ""
        Public Property Invisible As Boolean
        Public Sub SetAttributeFromBlock(def As AttributeDefinition, blockTransform As Matrix3d)
            ' Height is copied unscaled and no Rotation is taken from the block transform, whereas
            ' AutoCAD applies the transform's rotation and scale to the attribute.
            Tag = def.Tag : TextString = def.TextString : Position = def.Position.TransformBy(blockTransform) : Height = def.Height
            LayerId = def.LayerId : TextStyleId = def.TextStyleId : Invisible = def.Invisible
        End Sub
        Public Sub SetAttributeFromBlock(blockTransform As Matrix3d)
        End Sub
    End Class

    Public Class AttributeCollection
        Implements IEnumerable(Of ObjectId)
        Private ReadOnly _owner As BlockReference
        Friend Sub New(owner As BlockReference)
            _owner = owner
        End Sub
        Public Function AppendAttribute(a As AttributeReference) As ObjectId
            If _owner.Database IsNot Nothing Then _owner.Database.AddObject(a)
            a.OwnerId = _owner.ObjectId
            _owner.Attributes_.Add(a)
            Return a.ObjectId
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _owner.Attributes_.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As ObjectId
            Get
                Return _owner.Attributes_(i).ObjectId
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return _owner.Attributes_.Where(Function(a) Not a.IsErased).Select(Function(a) a.ObjectId).ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Friend Attributes_ As New List(Of AttributeReference)
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            Me.Position = position : Me.BlockTableRecord = blockTableRecord
        End Sub
        Public Property Position As Point3d
        Public Property BlockTableRecord As ObjectId
        Public Property Rotation As Double
        Public Property ScaleFactors As Scale3d = New Scale3d(1)
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public ReadOnly Property Name As String
            Get
                Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        Public ReadOnly Property DynamicBlockTableRecord As ObjectId
            Get
                Return BlockTableRecord
            End Get
        End Property
        Public ReadOnly Property AnonymousBlockTableRecord As ObjectId
            Get
                Return ObjectId.Null
            End Get
        End Property
        ''' <summary>
        ''' Always False here, and the dynamic-block members nearby return the plain record, Null or
        ''' a new empty list; AutoCAD reports the dynamic definition and exposes its properties.
        ''' </summary>
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return New AttributeCollection(Me)
            End Get
        End Property
        Public ReadOnly Property DynamicBlockReferencePropertyCollection As List(Of Object)
            Get
                Return New List(Of Object)
            End Get
        End Property
        Public ReadOnly Property BlockTransform As Matrix3d
            Get
                Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
                Dim origin = If(b Is Nothing, Point3d.Origin, b.Origin)
                Dim sc = New Matrix3d({ScaleFactors.X, 0, 0, 0, 0, ScaleFactors.Y, 0, 0, 0, 0, ScaleFactors.Z, 0, 0, 0, 0, 1})
                Return Matrix3d.Displacement(Position.GetAsVector()) * Matrix3d.PlaneToWorld(Normal) * Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Point3d.Origin) * sc * Matrix3d.Displacement(origin.GetAsVector().Negate())
            End Get
        End Property
        ''' <summary>
        ''' Both of these are empty; in AutoCAD they act on dynamic block references, which this
        ''' stub never reports.
        ''' </summary>
        Public Sub ResetBlock()
        End Sub
        Public Sub ConvertToStaticBlock()
        End Sub
        Public Sub ExplodeToOwnerSpace2()
            ExplodeToOwnerSpace()
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim x = Vector3d.XAxis.TransformBy(BlockTransform).TransformBy(m)
            Position = Position.TransformBy(m)
            Normal = Normal.TransformBy(m).GetNormal()
            Dim xl = x.TransformBy(Matrix3d.WorldToPlane(Normal))
            Rotation = New Vector2d(xl.X, xl.Y).Angle
            Dim s = x.Length / Math.Max(1.0E-300, Vector3d.XAxis.TransformBy(BlockTransform).Length)
            If Math.Abs(s - 1) > 0.000000001 Then ScaleFactors = New Scale3d(ScaleFactors.X * s, ScaleFactors.Y * s, ScaleFactors.Z * s)
            For Each a In Attributes_
                a.TransformBy(m)
            Next
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
            If b Is Nothing Then Return
            Dim m = BlockTransform
            For Each id As ObjectId In b
                Dim e = TryCast(id.Obj, Entity)
                If e Is Nothing OrElse TypeOf e Is AttributeDefinition Then Continue For
                Dim c = DirectCast(e.Clone(), Entity)
                c.TransformBy(m)
                entitySet.Add(c)
            Next
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
            If b Is Nothing Then Return r
            Dim m = BlockTransform
            For Each id As ObjectId In b
                Dim e = TryCast(id.Obj, Entity)
                If e Is Nothing Then Continue For
                r.AddRange(e.ExtentPoints().Select(Function(p) p.TransformBy(m)))
            Next
            If r.Count = 0 Then r.Add(Position)
            Return r
        End Function
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Dim parts As New DBObjectCollection()
            Explode(parts)
            Return parts.Cast(Of Entity)().SelectMany(Function(e) e.GeSegments()).ToList()
        End Function
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            Attributes_ = New List(Of AttributeReference)
        End Sub
    End Class

    Public Structure Scale3d
        Public Sub New(f As Double)
            X = f : Y = f : Z = f
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
    End Structure

    Public Enum HatchPatternType
        UserDefined = 0
        PreDefined = 1
        CustomDefined = 2
    End Enum
    <Flags>
    Public Enum HatchLoopTypes
        [Default] = 0
        External = 1
        Polyline = 2
        Derived = 4
        Textbox = 8
        Outermost = 16
        NotClosed = 32
        SelfIntersecting = 64
        TextIsland = 128
        Duplicate = 256
    End Enum
    Public Enum HatchStyle
        Normal = 0
        Outer = 1
        Ignore = 2
    End Enum
    Public Enum HatchObjectType
        HatchObject = 0
        GradientObject = 1
    End Enum

    Public Class HatchLoop
        Public Sub New(type As HatchLoopTypes)
            LoopType = type
        End Sub
        Public Property LoopType As HatchLoopTypes
        Public Property Curves As New Curve2dCollection()
        Public Property Polyline As New BulgeVertexCollection()
        Public ReadOnly Property IsPolyline As Boolean
            Get
                Return Polyline.Count > 0
            End Get
        End Property
        Friend Boundary As New List(Of Entity)
    End Class
    Public Class BulgeVertex
        Public Sub New(vertex As Point2d, bulge As Double)
            Me.Vertex = vertex : Me.Bulge = bulge
        End Sub
        Public Property Vertex As Point2d
        Public Property Bulge As Double
    End Class
    Public Class BulgeVertexCollection
        Inherits List(Of BulgeVertex)
    End Class

    ''' <summary>Hatch: keeps its pattern and boundary loops (as copies of the boundary curves).</summary>
    Public Class Hatch
        Inherits Entity
        Private _loops As New List(Of HatchLoop)
        Public Property PatternName As String = "SOLID"
        Public Property PatternType As HatchPatternType = HatchPatternType.PreDefined
        Public Property PatternScale As Double = 1
        Public Property PatternAngle As Double
        Public Property PatternSpace As Double = 1
        Public Property PatternDouble As Boolean
        Public Property HatchStyle As HatchStyle
        Public Property HatchObjectType As HatchObjectType
        Public Property Associative As Boolean
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Elevation As Double
        Public Property Origin As Point2d
        Public Property BackgroundColor As Color
        Public Property GradientName As String = ""
        Public Property GradientOneColorMode As Boolean
        Public Sub SetHatchPattern(type As HatchPatternType, name As String)
            PatternType = type : PatternName = name
        End Sub
        ''' <summary>
        ''' The gradient type argument is ignored and only the name is kept, while AutoCAD also
        ''' records the type.
        ''' </summary>
        Public Sub SetGradient(type As Integer, name As String)
            GradientName = name
        End Sub
        Public Sub AppendLoop(type As HatchLoopTypes, ids As ObjectIdCollection)
            Dim l = New HatchLoop(type)
            For Each id As ObjectId In ids
                Dim e = TryCast(id.Obj, Entity)
                If e IsNot Nothing Then l.Boundary.Add(DirectCast(e.Clone(), Entity))
            Next
            If l.Boundary.Count > 0 Then
                Dim c = TryCast(l.Boundary(0), Curve)
                If c IsNot Nothing Then
                    Dim pl = c.GetCurvePlane()
                    Normal = pl.Normal
                End If
            End If
            _loops.Add(l)
        End Sub
        Public Sub AppendLoop(type As HatchLoopTypes, vertices As Point2dCollection, bulges As DoubleCollection)
            Dim pl = New Polyline() With {.Closed = True, .Elevation = Elevation, .Normal = Normal}
            For i = 0 To vertices.Count - 1
                pl.AddVertexAt(i, vertices(i), If(bulges IsNot Nothing AndAlso i < bulges.Count, bulges(i), 0), 0, 0)
            Next
            Dim l = New HatchLoop(type)
            l.Boundary.Add(pl)
            For i = 0 To vertices.Count - 1
                l.Polyline.Add(New BulgeVertex(vertices(i), If(bulges IsNot Nothing AndAlso i < bulges.Count, bulges(i), 0)))
            Next
            _loops.Add(l)
        End Sub
        Public Sub AppendLoop(l As HatchLoop)
            _loops.Add(l)
        End Sub
        ''' <summary>
        ''' The index is ignored and the loop is appended at the end; AutoCAD inserts it at the
        ''' given position.
        ''' </summary>
        Public Sub InsertLoopAt(index As Integer, type As HatchLoopTypes, ids As ObjectIdCollection)
            AppendLoop(type, ids)
        End Sub
        Public Sub RemoveLoopAt(index As Integer)
            _loops.RemoveAt(index)
        End Sub
        Public ReadOnly Property NumberOfLoops As Integer
            Get
                Return _loops.Count
            End Get
        End Property
        Public Function GetLoopAt(i As Integer) As HatchLoop
            Return _loops(i)
        End Function
        Public Function LoopTypeAt(i As Integer) As HatchLoopTypes
            Return _loops(i).LoopType
        End Function
        Public Sub RemoveAssociatedObjectIds()
            Associative = False
        End Sub
        Public Function GetAssociatedObjectIds() As ObjectIdCollection
            Return New ObjectIdCollection()
        End Function
        ''' <summary>
        ''' Empty in this stub, and NumberOfHatchLines is always 0; AutoCAD computes the pattern
        ''' lines when the hatch is evaluated.
        ''' </summary>
        Public Sub EvaluateHatch(underEstimateNumLines As Boolean)
        End Sub
        Public ReadOnly Property Area As Double
            Get
                Dim s = 0.0
                For Each l In _loops
                    Dim a = l.Boundary.OfType(Of Curve)().Sum(Function(c) c.Area)
                    s += If((l.LoopType And HatchLoopTypes.Outermost) <> 0 OrElse l Is _loops(0), a, -a)
                Next
                Return Math.Abs(s)
            End Get
        End Property
        Public ReadOnly Property NumberOfHatchLines As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            For Each l In _loops
                For Each b In l.Boundary
                    b.TransformBy(m)
                Next
            Next
            Normal = Normal.TransformBy(m).GetNormal()
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return _loops.SelectMany(Function(l) l.Boundary).SelectMany(Function(b) b.ExtentPoints()).ToList()
        End Function
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return _loops.SelectMany(Function(l) l.Boundary).SelectMany(Function(b) b.GeSegments()).ToList()
        End Function
        ''' <summary>
        ''' Empty in this stub, so exploding a hatch adds nothing; AutoCAD yields the pattern lines
        ''' or the fill.
        ''' </summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _loops = _loops.Select(Function(l)
                                       Dim n = New HatchLoop(l.LoopType)
                                       n.Boundary = l.Boundary.Select(Function(b) DirectCast(b.Clone(), Entity)).ToList()
                                       n.Polyline.AddRange(l.Polyline)
                                       Return n
                                   End Function).ToList()
        End Sub
    End Class

    ''' <summary>MPolygon: loops appended from closed polylines.</summary>
    Public Class MPolygon
        Inherits Entity
        Private ReadOnly _loops As New List(Of Polyline)
        Public Function AppendLoopFromBoundary(pl As Polyline, excludeCrossing As Boolean, tol As Double) As Integer
            _loops.Add(DirectCast(pl.Clone(), Polyline))
            Return 0
        End Function
        ''' <summary>
        ''' The circle is ignored and no loop is added, although 0 is still returned; AutoCAD adds a
        ''' circular loop.
        ''' </summary>
        Public Function AppendLoopFromBoundary(c As Circle, excludeCrossing As Boolean, tol As Double) As Integer
            Return 0
        End Function
        Public ReadOnly Property NumMPolygonLoops As Integer
            Get
                Return _loops.Count
            End Get
        End Property
        Public Function IsPointInsideMPolygon(p As Point3d, tol As Double) As IntegerCollection
            Dim r As New IntegerCollection()
            For i = 0 To _loops.Count - 1
                Dim reg = Region.FromPolyline(_loops(i))
                Dim q = p.TransformBy(reg.Frame.Inverse())
                If reg.Outer.Contains(New Point2d(q.X, q.Y)) Then r.Add(i)
            Next
            Return r
        End Function
        Public Function IsPointOnLoopBoundary(p As Point3d, loopIndex As Integer, tol As Double) As Boolean
            Return _loops(loopIndex).GetClosestPointTo(p, False).DistanceTo(p) <= tol
        End Function
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return _loops.SelectMany(Function(l) l.ExtentPoints()).ToList()
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            For Each l In _loops
                l.TransformBy(m)
            Next
        End Sub
    End Class

    ''' <summary>2D solid (SOLID): three or four corners.</summary>
    Public Class Solid
        Inherits Entity
        Private ReadOnly _p(3) As Point3d
        Public Sub New()
        End Sub
        Public Sub New(p0 As Point3d, p1 As Point3d, p2 As Point3d)
            Me.New(p0, p1, p2, p2)
        End Sub
        Public Sub New(p0 As Point3d, p1 As Point3d, p2 As Point3d, p3 As Point3d)
            _p(0) = p0 : _p(1) = p1 : _p(2) = p2 : _p(3) = p3
        End Sub
        Public Function GetPointAt(i As Short) As Point3d
            Return _p(i)
        End Function
        Public Sub SetPointAt(i As Short, p As Point3d)
            _p(i) = p
        End Sub
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Thickness As Double
        Public Overrides Sub TransformBy(m As Matrix3d)
            For i = 0 To 3
                _p(i) = _p(i).TransformBy(m)
            Next
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return _p.ToList()
        End Function
    End Class

    ' ---------------- tables ----------------

    <Flags>
    Public Enum CellAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        MiddleLeft = 4
        MiddleCenter = 5
        MiddleRight = 6
        BottomLeft = 7
        BottomCenter = 8
        BottomRight = 9
    End Enum
    <Flags>
    Public Enum CellStates
        None = 0
        ContentLocked = 1
        ContentReadOnly = 2
        Linked = 4
        ContentModifiedAfterUpdate = 8
        FormatLocked = 16
        FormatReadOnly = 32
        FormatModifiedAfterUpdate = 64
        AllLocked = 17
    End Enum
    <Flags>
    Public Enum RowType
        UnknownRow = 0
        DataRow = 1
        TitleRow = 2
        HeaderRow = 4
    End Enum
    Public Enum CellType
        Unknown = 0
        Text = 1
        Block = 2
        Multiple = 3
    End Enum
    Public Enum TableBreakOptions
        None = 0
    End Enum

    Public Class Cell
        Friend Sub New()
        End Sub
        Private _text As String = ""
        Private _value As Object
        ' a text cell's Value is its text (Nothing while empty); setting Value sets the text shown
        Public Property TextString As String
            Get
                Return _text
            End Get
            Set(v As String)
                _text = v : _value = If(String.IsNullOrEmpty(v), Nothing, v)
            End Set
        End Property
        Public Property TextHeight As Double? = 0.18
        Public Property Alignment As CellAlignment? = CellAlignment.TopLeft
        Public Property State As CellStates = CellStates.None
        Public Property BlockTableRecordId As ObjectId
        Public Property TextStyleId As ObjectId?
        Public Property ContentColor As Color
        Public Property BackgroundColor As Color
        Public Property IsMergeAllEnabled As Boolean?
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(v As Object)
                _value = v : _text = Convert.ToString(v)
            End Set
        End Property
        Public Property ToolTip As String = ""
        Public Property Rotation As Double?
        Public ReadOnly Property Contents As List(Of Object)
            Get
                Return New List(Of Object)
            End Get
        End Property
        Public Function GetTextString(options As Integer) As String
            Return TextString
        End Function
        Public Sub SetValue(v As Object, parse As Integer)
            Value = v
        End Sub
        Public Property Borders As Object
    End Class

    Public Class CellRange
        Public Sub New(topRow As Integer, leftColumn As Integer, bottomRow As Integer, rightColumn As Integer)
            Me.TopRow = topRow : Me.LeftColumn = leftColumn : Me.BottomRow = bottomRow : Me.RightColumn = rightColumn
        End Sub
        Public Shared Function Create(table As Table, topRow As Integer, leftColumn As Integer, bottomRow As Integer, rightColumn As Integer) As CellRange
            Return New CellRange(topRow, leftColumn, bottomRow, rightColumn)
        End Function
        Public ReadOnly Property TopRow As Integer
        Public ReadOnly Property LeftColumn As Integer
        Public ReadOnly Property BottomRow As Integer
        Public ReadOnly Property RightColumn As Integer
        Public Property TextHeight As Double?
        Public Property Alignment As CellAlignment?
        Public Property TextString As String
    End Class

    Public Class Row
        Friend Sub New()
        End Sub
        Public Property Height As Double = 0.4
        Public Property TextHeight As Double? = 0.18
        Public Property Alignment As CellAlignment?
        Public Property Style As String = ""
        Public Property IsMergeAllEnabled As Boolean?
        Public Property State As CellStates
        Public Property TextStyleId As ObjectId?
        Public Property BackgroundColor As Color
    End Class
    Public Class Column
        Friend Sub New()
        End Sub
        Public Property Width As Double = 2.5
        Public Property TextHeight As Double? = 0.18
        Public Property Alignment As CellAlignment?
        Public Property Name As String = ""
        Public Property State As CellStates
        Public Property TextStyleId As ObjectId?
        Public Property BackgroundColor As Color
    End Class
    Public Class RowsCollection
        Inherits System.Collections.ObjectModel.Collection(Of Row)
    End Class
    Public Class ColumnsCollection
        Inherits System.Collections.ObjectModel.Collection(Of Column)
    End Class

    Public Class CellsCollection
        Private ReadOnly _t As Table
        Friend Sub New(t As Table)
            _t = t
        End Sub
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return _t.GetCell(row, column)
            End Get
        End Property
    End Class

    ''' <summary>Table: rows × columns of cells with text, sizes and merges.</summary>
    Public Class Table
        Inherits BlockReference
        Private _cells As New List(Of List(Of Cell))
        Private _rows As New RowsCollection()
        Private _cols As New ColumnsCollection()
        Private _merged As New List(Of CellRange)
        ''' <summary>A new table has one row and one column, as AutoCAD's does.</summary>
        Public Sub New()
            SetSize(1, 1)
        End Sub
        Public Property TableStyle As ObjectId
        Public Property Direction As Vector3d = Vector3d.XAxis
        Public Property FlowDirection As FlowDirection
        Public Property HorizontalCellMargin As Double = 0.06
        Public Property VerticalCellMargin As Double = 0.06
        Public Property IsTitleSuppressed As Boolean
        Public Property IsHeaderSuppressed As Boolean
        Public Property BreakEnabled As Boolean
        Public Property BreakOptions As TableBreakOptions
        Friend Function GetCell(r As Integer, c As Integer) As Cell
            If r < 0 OrElse r >= _cells.Count OrElse c < 0 OrElse c >= _cols.Count Then Throw New Runtime.Exception(ErrorStatus.InvalidIndex)
            Return _cells(r)(c)
        End Function
        Public ReadOnly Property Cells As CellsCollection
            Get
                Return New CellsCollection(Me)
            End Get
        End Property
        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property NumRows As Integer
            Get
                Return _rows.Count
            End Get
        End Property
        Public ReadOnly Property NumColumns As Integer
            Get
                Return _cols.Count
            End Get
        End Property
        Public Sub SetSize(rows As Integer, columns As Integer)
            While _cols.Count < columns
                _cols.Add(New Column())
            End While
            While _cols.Count > columns
                _cols.RemoveAt(_cols.Count - 1)
            End While
            While _rows.Count < rows
                _rows.Add(New Row()) : _cells.Add(Enumerable.Range(0, _cols.Count).Select(Function(i) New Cell()).ToList())
            End While
            While _rows.Count > rows
                _rows.RemoveAt(_rows.Count - 1) : _cells.RemoveAt(_cells.Count - 1)
            End While
            For Each r In _cells
                While r.Count < _cols.Count
                    r.Add(New Cell())
                End While
                While r.Count > _cols.Count
                    r.RemoveAt(r.Count - 1)
                End While
            Next
        End Sub
        Public Sub InsertRows(row As Integer, height As Double, rows As Integer)
            For i = 0 To rows - 1
                Dim at = Math.Min(row, _rows.Count)
                _rows.Insert(at, New Row() With {.Height = height})
                _cells.Insert(at, Enumerable.Range(0, _cols.Count).Select(Function(k) New Cell()).ToList())
            Next
        End Sub
        Public Sub InsertColumns(col As Integer, width As Double, columns As Integer)
            For i = 0 To columns - 1
                Dim at = Math.Min(col, _cols.Count)
                _cols.Insert(at, New Column() With {.Width = width})
                For Each r In _cells
                    r.Insert(at, New Cell())
                Next
            Next
        End Sub
        Public Sub DeleteRows(row As Integer, rows As Integer)
            For i = 0 To rows - 1
                _rows.RemoveAt(row) : _cells.RemoveAt(row)
            Next
        End Sub
        Public Sub DeleteColumns(col As Integer, columns As Integer)
            For i = 0 To columns - 1
                _cols.RemoveAt(col)
                For Each r In _cells
                    r.RemoveAt(col)
                Next
            Next
        End Sub
        Public Sub MergeCells(range As CellRange)
            _merged.Add(range)
        End Sub
        Public Sub UnmergeCells(range As CellRange)
            _merged.RemoveAll(Function(m) m.TopRow = range.TopRow AndAlso m.LeftColumn = range.LeftColumn)
        End Sub
        Public Function IsMergedCell(row As Integer, col As Integer, ByRef minRow As Integer, ByRef maxRow As Integer, ByRef minCol As Integer, ByRef maxCol As Integer) As Boolean
            For Each m In _merged
                If row >= m.TopRow AndAlso row <= m.BottomRow AndAlso col >= m.LeftColumn AndAlso col <= m.RightColumn Then
                    minRow = m.TopRow : maxRow = m.BottomRow : minCol = m.LeftColumn : maxCol = m.RightColumn : Return True
                End If
            Next
            Return False
        End Function
        Public Sub SetTextString(row As Integer, col As Integer, s As String)
            GetCell(row, col).TextString = s
        End Sub
        Public Function TextString(row As Integer, col As Integer) As String
            Return GetCell(row, col).TextString
        End Function
        Public Sub SetTextHeight(row As Integer, col As Integer, h As Double)
            GetCell(row, col).TextHeight = h
        End Sub
        Public Sub SetRowHeight(row As Integer, h As Double)
            _rows(row).Height = h
        End Sub
        Public Sub SetRowHeight(h As Double)
            For Each r In _rows
                r.Height = h
            Next
        End Sub
        Public Sub SetColumnWidth(col As Integer, w As Double)
            _cols(col).Width = w
        End Sub
        Public Sub SetColumnWidth(w As Double)
            For Each c In _cols
                c.Width = w
            Next
        End Sub
        Public Sub SetAlignment(row As Integer, col As Integer, a As CellAlignment)
            GetCell(row, col).Alignment = a
        End Sub
        Public Sub SetBlockTableRecordId(row As Integer, col As Integer, id As ObjectId, autoFit As Boolean)
            GetCell(row, col).BlockTableRecordId = id
        End Sub
        ''' <summary>
        ''' These three are empty, so cell sizes never adapt to their content as they do under
        ''' AutoCAD's layout.
        ''' </summary>
        Public Sub GenerateLayout()
        End Sub
        Public Sub RecomputeTableBlock(forceUpdate As Boolean)
        End Sub
        Public Sub SuppressRegenerateTable(suppress As Boolean)
        End Sub
        Public Property Width As Double
            Get
                Return _cols.Sum(Function(c) c.Width)
            End Get
            Set(value As Double)
                Dim w = Width
                If w = 0 Then Return
                For Each c In _cols
                    c.Width *= value / w
                Next
            End Set
        End Property
        Public Property Height As Double
            Get
                Return _rows.Sum(Function(r) r.Height)
            End Get
            Set(value As Double)
                Dim h = Height
                If h = 0 Then Return
                For Each r In _rows
                    r.Height *= value / h
                Next
            End Set
        End Property
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {Position, Position + Direction * Width - Normal.CrossProduct(Direction) * Height}
        End Function
        ''' <summary>
        ''' Row heights and column widths keep their values under a scaling matrix, whereas AutoCAD
        ''' scales the table with it.
        ''' </summary>
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m) : Direction = Direction.TransformBy(m).GetNormal() : Normal = Normal.TransformBy(m).GetNormal()
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            ' Only non-empty cells become DBText, each placed one margin in from the cell's left
            ' edge and one margin above the row's bottom; a first row of height 0.4 therefore puts
            ' its text 0.34 down. No grid lines are made, unlike AutoCAD's explode, and alignment
            ' and merges are ignored.
            Dim y = 0.0
            Dim down = Normal.CrossProduct(Direction).Negate()
            For r = 0 To _rows.Count - 1
                Dim x = 0.0
                For c = 0 To _cols.Count - 1
                    Dim cell = _cells(r)(c)
                    If cell.TextString <> "" Then entitySet.Add(New DBText() With {.TextString = cell.TextString, .Height = If(cell.TextHeight, 0.18), .Position = Position + Direction * (x + HorizontalCellMargin) + down * (y + _rows(r).Height - VerticalCellMargin), .LayerId = LayerId})
                    x += _cols(c).Width
                Next
                y += _rows(r).Height
            Next
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            ' Only sizes, text heights and a few cell properties are copied, and styles, colours
            ' and row or column alignment fall back to their defaults; AutoCAD's clone keeps all
            ' of them.
            MyBase.CopyStateFrom(src)
            Dim s = DirectCast(src, Table)
            _rows = New RowsCollection() : _cols = New ColumnsCollection()
            For Each r In s._rows
                _rows.Add(New Row() With {.Height = r.Height, .TextHeight = r.TextHeight})
            Next
            For Each c In s._cols
                _cols.Add(New Column() With {.Width = c.Width, .TextHeight = c.TextHeight})
            Next
            _cells = s._cells.Select(Function(row) row.Select(Function(c) New Cell() With {.TextString = c.TextString, .TextHeight = c.TextHeight, .Alignment = c.Alignment, .State = c.State, .BlockTableRecordId = c.BlockTableRecordId}).ToList()).ToList()
            _merged = New List(Of CellRange)(s._merged)
        End Sub
    End Class

End Namespace
