' Stand-in for the Revit API (Autodesk.Revit.DB): a document of elements (parts and materials) with
' parameters, made by code, views that isolate elements inside a transaction, and a DWG export that
' writes the drawing file of the isolated parts. Only the members the Revit add-in calls.
Imports System.IO
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.Revit.DB

    Public Enum BuiltInCategory
        INVALID = -1
        OST_Parts = -2002000
        OST_Materials = -2000700
    End Enum

    Public Enum SolidGeometry
        Polymesh = 0
        ACIS = 1
    End Enum

    Public Class ElementId
        Public ReadOnly Property IntegerValue As Integer
        Public Sub New(id As Integer)
            IntegerValue = id
        End Sub
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, ElementId)
            Return o IsNot Nothing AndAlso o.IntegerValue = IntegerValue
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return IntegerValue
        End Function
        Public Overrides Function ToString() As String
            Return IntegerValue.ToString
        End Function
    End Class

    Public Class Element
        Public Property Id As ElementId
        Public Property Name As String
        Public Property Category As BuiltInCategory = BuiltInCategory.INVALID
        Public Property IsElementType As Boolean
        Public Property Document As Document
        Protected ReadOnly Parameters As New Dictionary(Of String, Parameter)(StringComparer.Ordinal)
        Public Function LookupParameter(name As String) As Parameter
            Dim p As Parameter = Nothing
            Return If(Parameters.TryGetValue(name, p), p, Nothing)
        End Function
        Public Sub SetParameter(name As String, value As String)
            ' Needs no transaction, whereas Revit's Parameter.Set throws outside one.
            Parameters(name) = New Parameter(name, value)
        End Sub
    End Class

    Public Class Parameter
        Public ReadOnly Property Definition As String
        Private ReadOnly _value As String
        Public Sub New(name As String, value As String)
            Definition = name
            _value = value
        End Sub
        Public Function AsString() As String
            Return _value
        End Function
    End Class

    Public Class Material
        Inherits Element
    End Class

    ''' <summary>A part: a box-shaped solid (lower corner and size in feet) with its own and its paint material.</summary>
    Public Class Part
        Inherits Element
        Public Property Excluded As Boolean
        Public Property MaterialId As ElementId
        Public Property PaintMaterialId As ElementId
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property DX As Double
        Public Property DY As Double
        Public Property DZ As Double
        Public Sub New()
            Category = BuiltInCategory.OST_Parts
            SetParameter("Mark", "")
        End Sub
        ''' <summary>True: the paint materials; False: the element's own materials.</summary>
        Public Function GetMaterialIds(returnPaintMaterials As Boolean) As ICollection(Of ElementId)
            ' Returns at most one id, the stored property, unlike Revit, which collects every
            ' material of the element's geometry or of its paint.
            Dim id = If(returnPaintMaterials, PaintMaterialId, MaterialId)
            Return If(id Is Nothing, New List(Of ElementId), New List(Of ElementId) From {id})
        End Function
    End Class

    Public Class View
        Inherits Element
        Friend ReadOnly Shown As New HashSet(Of ElementId)
        ''' <summary>Elements isolated for the moment; Nothing when all shown elements are visible.</summary>
        Public Property TemporaryIsolated As HashSet(Of ElementId)
        Public Sub IsolateElementsTemporary(ids As ICollection(Of ElementId))
            Document.RequireTransaction()
            TemporaryIsolated = New HashSet(Of ElementId)(ids)
        End Sub
        Public Function IsVisible(id As ElementId) As Boolean
            Return Shown.Contains(id) AndAlso (TemporaryIsolated Is Nothing OrElse TemporaryIsolated.Contains(id))
        End Function
    End Class

    Public Class Document
        Private ReadOnly _elements As New List(Of Element)
        Private _nextId As Integer = 1000
        Friend OpenTransaction As Transaction
        Friend UIApplication As Autodesk.Revit.UI.UIApplication
        Public Property Title As String
        Public Property ActiveView As View

        Public Sub New(title As String)
            Me.Title = title
            ActiveView = Add(New View With {.Name = "{3D}"})
        End Sub

        ''' <summary>Adds an element made by code; parts are shown in the active view.</summary>
        Public Function Add(Of T As Element)(e As T) As T
            ' Elements are added with no transaction, whereas creating elements in Revit throws
            ' outside an open transaction.
            e.Id = New ElementId(_nextId)
            _nextId += 1
            e.Document = Me
            _elements.Add(e)
            If TypeOf e Is Part AndAlso ActiveView IsNot Nothing Then ActiveView.Shown.Add(e.Id)
            Return e
        End Function

        Public Function GetElement(id As ElementId) As Element
            Return _elements.FirstOrDefault(Function(e) e.Id.Equals(id))
        End Function

        Friend ReadOnly Property Elements As List(Of Element)
            Get
                Return _elements
            End Get
        End Property

        Friend Sub RequireTransaction()
            If OpenTransaction Is Nothing Then Throw New InvalidOperationException("Modification of the document is forbidden outside a transaction.")
        End Sub

        ''' <summary>
        ''' Exports the given views to folder\name.dwg as a drawing the AutoCAD stand-in opens: each part
        ''' visible in them becomes a box solid in model space, in inches, with its material, from the last element
        ''' to the first (SCIMCONNECT names the first solid it finds after the connection file's last part).
        ''' </summary>
        Public Function Export(folder As String, name As String, views As ICollection(Of ElementId), options As DWGExportOptions) As Boolean
            ' Exporting a view in a temporary isolate mode asks the user first; an add-in may answer.
            If views.Any(Function(v) TryCast(GetElement(v), View)?.TemporaryIsolated IsNot Nothing) Then
                ' With no handler answering, this stub throws, unlike Revit, which shows the
                ' dialog and waits for the user.
                If UIApplication?.ShowDialog("TaskDialog_Really_Print_Or_Export_Temp_View_Modes") Is Nothing Then
                    Throw New InvalidOperationException("Export stopped at a dialog nobody answered: TaskDialog_Really_Print_Or_Export_Temp_View_Modes")
                End If
            End If
            ' options is never read here, unlike Revit, whose export follows the DWGExportOptions
            ' given, such as ExportOfSolids; the result is always True.
            Dim db As New Acad.Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt = CType(tr.GetObject(db.BlockTableId, Acad.OpenMode.ForRead), Acad.BlockTable)
                Dim ms = CType(tr.GetObject(bt(Acad.BlockTableRecord.ModelSpace), Acad.OpenMode.ForWrite), Acad.BlockTableRecord)
                Dim mats = CType(tr.GetObject(db.MaterialDictionaryId, Acad.OpenMode.ForWrite), Acad.DBDictionary)
                For Each vid In views
                    Dim v = TryCast(GetElement(vid), View)
                    If v Is Nothing Then Continue For
                    For Each p In _elements.OfType(Of Part).Where(Function(x) v.IsVisible(x.Id)).Reverse()
                        Dim s As New Acad.Solid3d
                        s.SetDatabaseDefaults(db)
                        s.CreateBox(p.DX * 12, p.DY * 12, p.DZ * 12)
                        s.TransformBy(Matrix3d.Displacement(New Vector3d((p.X + p.DX / 2) * 12, (p.Y + p.DY / 2) * 12, (p.Z + p.DZ / 2) * 12)))
                        Dim mat = TryCast(GetElement(If(p.PaintMaterialId, p.MaterialId)), Material)
                        If mat IsNot Nothing Then
                            If Not mats.Contains(mat.Name) Then
                                Dim m As New Acad.Material With {.Name = mat.Name}
                                mats.SetAt(mat.Name, m)
                                tr.AddNewlyCreatedDBObject(m, True)
                            End If
                            s.MaterialId = mats.GetAt(mat.Name)
                        End If
                        ms.AppendEntity(s)
                        tr.AddNewlyCreatedDBObject(s, True)
                    Next
                Next
                tr.Commit()
            End Using
            db.SaveAs(folder & "\" & name & ".dwg", Acad.DwgVersion.Current)
            Return True
        End Function
    End Class

    Public MustInherit Class ElementFilter
        Friend MustOverride Function Passes(e As Element) As Boolean
    End Class

    Public Class ElementCategoryFilter
        Inherits ElementFilter
        Private ReadOnly _cat As BuiltInCategory
        Public Sub New(category As BuiltInCategory)
            _cat = category
        End Sub
        Friend Overrides Function Passes(e As Element) As Boolean
            Return e.Category = _cat
        End Function
    End Class

    ''' <summary>The elements of a document (or shown in a view); each Where call narrows the collector itself.</summary>
    Public Class FilteredElementCollector
        Implements IEnumerable(Of Element)
        Private _items As List(Of Element)
        Public Sub New(doc As Document)
            _items = doc.Elements.ToList
        End Sub
        Public Sub New(doc As Document, viewId As ElementId)
            Dim v = CType(doc.GetElement(viewId), View)
            _items = doc.Elements.Where(Function(e) v.IsVisible(e.Id)).ToList
        End Sub
        Public Function WherePasses(filter As ElementFilter) As FilteredElementCollector
            _items = _items.Where(Function(e) filter.Passes(e)).ToList
            Return Me
        End Function
        Public Function WhereElementIsNotElementType() As FilteredElementCollector
            _items = _items.Where(Function(e) Not e.IsElementType).ToList
            Return Me
        End Function
        ''' <summary>
        ''' Enumerating or calling ToElements works with no filter applied, unlike Revit, which
        ''' throws InvalidOperationException when no filter has been set.
        ''' </summary>
        Public Function ToElements() As IList(Of Element)
            Return _items.ToList
        End Function
        Public Function GetElementCount() As Integer
            Return _items.Count
        End Function
        Public Function GetEnumerator() As IEnumerator(Of Element) Implements IEnumerable(Of Element).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class BaseExportOptions
        ''' <summary>The export setups saved in the document; this stand-in's documents keep none.</summary>
        Public Shared Function GetPredefinedSetupNames(doc As Document) As IList(Of String)
            Return New List(Of String)
        End Function
    End Class

    Public Class DWGExportOptions
        Inherits BaseExportOptions
        Public Property ExportOfSolids As SolidGeometry = SolidGeometry.Polymesh
    End Class

    ''' <summary>Changes made after Start are undone when the transaction is disposed without Commit.</summary>
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly _doc As Document
        Private _isolated As Dictionary(Of View, HashSet(Of ElementId))
        Public Sub New(doc As Document, name As String)
            _doc = doc
        End Sub
        Public Function Start() As Integer
            ' There is no check for an open transaction: a second Start just replaces it, whereas
            ' Revit refuses to start a transaction while another is active.
            _doc.OpenTransaction = Me
            ' Only the views' temporary isolation is saved for rollback, so added elements and set
            ' parameters remain after Dispose without Commit, unlike Revit, which undoes every
            ' change of the transaction.
            _isolated = _doc.Elements.OfType(Of View).ToDictionary(Function(v) v, Function(v) v.TemporaryIsolated)
            Return 0
        End Function
        Public Function Commit() As Integer
            _isolated = Nothing
            _doc.OpenTransaction = Nothing
            Return 0
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            If _isolated IsNot Nothing Then
                For Each kv In _isolated
                    kv.Key.TemporaryIsolated = kv.Value
                Next
                _isolated = Nothing
            End If
            If _doc.OpenTransaction Is Me Then _doc.OpenTransaction = Nothing
        End Sub
    End Class

End Namespace
