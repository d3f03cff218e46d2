' Stand-in for the AutoCAD .NET API: the in-memory drawing (Database), its symbol tables and records, materials,
' groups, layouts and the transactions that open objects. Objects are not copied when opened; aborting a transaction
' erases the objects it added (changes to existing objects stay).
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Class Database
        Inherits RXObject
        Private _nextHandle As Long = 1
        Friend ReadOnly Objects As New List(Of DBObject)
        Private ReadOnly _byHandle As New Dictionary(Of Long, DBObject)
        Friend ReadOnly HeaderVars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Me.New(True, True)
        End Sub
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            TransactionManager = New TransactionManager(Me)
            Dim bt = New BlockTable() : AddObject(bt) : BlockTableId = bt.ObjectId
            Dim lt = New LayerTable() : AddObject(lt) : LayerTableId = lt.ObjectId
            Dim ts = New TextStyleTable() : AddObject(ts) : TextStyleTableId = ts.ObjectId
            Dim ltt = New LinetypeTable() : AddObject(ltt) : LinetypeTableId = ltt.ObjectId
            Dim ra = New RegAppTable() : AddObject(ra) : RegAppTableId = ra.ObjectId
            Dim ds = New DimStyleTable() : AddObject(ds) : DimStyleTableId = ds.ObjectId
            Dim vt = New ViewTable() : AddObject(vt) : ViewTableId = vt.ObjectId
            Dim ut = New UcsTable() : AddObject(ut) : UcsTableId = ut.ObjectId
            Dim vpt = New ViewportTable() : AddObject(vpt) : ViewportTableId = vpt.ObjectId
            Dim nod = New DBDictionary() : AddObject(nod) : NamedObjectsDictionaryId = nod.ObjectId
            For Each n In {"ACAD_MATERIAL", "ACAD_GROUP", "ACAD_LAYOUT", "ACAD_PLOTSETTINGS", "ACAD_TABLESTYLE", "ACAD_VISUALSTYLE", "ACAD_MLEADERSTYLE", "ACAD_PLOTSTYLENAME", "ACAD_MLINESTYLE"}
                nod.SetAt(n, New DBDictionary())
            Next
            If buildDefaultDrawing Then BuildDefaults()
        End Sub

        ''' <summary>The records every new drawing has: model/paper space, layer 0, Standard styles, default materials.</summary>
        Friend Sub BuildDefaults()
            Dim bt = DirectCast(BlockTableId.Obj, BlockTable), lt = DirectCast(LayerTableId.Obj, LayerTable)
            Dim ts = DirectCast(TextStyleTableId.Obj, TextStyleTable), ltt = DirectCast(LinetypeTableId.Obj, LinetypeTable)
            Dim ra = DirectCast(RegAppTableId.Obj, RegAppTable), ds = DirectCast(DimStyleTableId.Obj, DimStyleTable)
            Dim vpt = DirectCast(ViewportTableId.Obj, ViewportTable), nod = DirectCast(NamedObjectsDictionaryId.Obj, DBDictionary)
            If True Then
                Dim ms = New BlockTableRecord() With {.Name = BlockTableRecord.ModelSpace}
                bt.Add(ms)
                Dim ps = New BlockTableRecord() With {.Name = BlockTableRecord.PaperSpace}
                bt.Add(ps)
                Dim l0 = New LayerTableRecord() With {.Name = "0"}
                lt.Add(l0) : Clayer = l0.ObjectId
                For Each n In {"ByLayer", "ByBlock", "Continuous"}
                    ltt.Add(New LinetypeTableRecord() With {.Name = n})
                Next
                Dim st = New TextStyleTableRecord() With {.Name = "Standard", .FileName = "txt"}
                ts.Add(st) : Textstyle = st.ObjectId
                ra.Add(New RegAppTableRecord() With {.Name = "ACAD"})
                Dim dst = New DimStyleTableRecord() With {.Name = "Standard"}
                ds.Add(dst) : Dimstyle = dst.ObjectId
                vpt.Add(New ViewportTableRecord() With {.Name = "*Active"})
                Dim mats = DirectCast(nod.GetAt("ACAD_MATERIAL").Obj, DBDictionary)
                For Each n In {"ByLayer", "ByBlock", "Global"}
                    mats.SetAt(n, New Material() With {.Name = n})
                Next
                Dim tsd = DirectCast(nod.GetAt("ACAD_TABLESTYLE").Obj, DBDictionary)
                Dim tstyle = New TableStyle() With {.Name = "Standard"}
                tsd.SetAt("Standard", tstyle) : Tablestyle = tstyle.ObjectId
                Dim lay = DirectCast(nod.GetAt("ACAD_LAYOUT").Obj, DBDictionary)
                Dim model = New Layout() With {.LayoutName = "Model", .BlockTableRecordId = ms.ObjectId}
                lay.SetAt("Model", model) : ms.LayoutId = model.ObjectId
                Dim l1 = New Layout() With {.LayoutName = "Layout1", .BlockTableRecordId = ps.ObjectId, .TabOrder = 1}
                lay.SetAt("Layout1", l1) : ps.LayoutId = l1.ObjectId
                CurrentSpaceId = ms.ObjectId
            End If
        End Sub

        ''' <summary>Gives the object a handle and a place in this drawing.</summary>
        Friend Function AddObject(o As DBObject) As ObjectId
            If o._db Is Me Then Return o.ObjectId
            o._db = Me
            o._handle = _nextHandle : _nextHandle += 1
            Objects.Add(o)
            _byHandle(o._handle) = o
            TransactionManager.NoteNew(o)
            Return o.ObjectId
        End Function

        Public ReadOnly Property TransactionManager As TransactionManager
        Public ReadOnly Property BlockTableId As ObjectId
        Public ReadOnly Property LayerTableId As ObjectId
        Public ReadOnly Property TextStyleTableId As ObjectId
        Public ReadOnly Property LinetypeTableId As ObjectId
        Public ReadOnly Property RegAppTableId As ObjectId
        Public ReadOnly Property DimStyleTableId As ObjectId
        Public ReadOnly Property ViewTableId As ObjectId
        Public ReadOnly Property UcsTableId As ObjectId
        Public ReadOnly Property ViewportTableId As ObjectId
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
        Private Function NodEntry(name As String) As ObjectId
            Dim nod = DirectCast(NamedObjectsDictionaryId.Obj, DBDictionary)
            If Not nod.Contains(name) Then nod.SetAt(name, New DBDictionary())
            Return nod.GetAt(name)
        End Function
        Public ReadOnly Property MaterialDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_MATERIAL")
            End Get
        End Property
        Public ReadOnly Property GroupDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_GROUP")
            End Get
        End Property
        Public ReadOnly Property LayoutDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_LAYOUT")
            End Get
        End Property
        Public ReadOnly Property PlotSettingsDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_PLOTSETTINGS")
            End Get
        End Property
        Public ReadOnly Property TableStyleDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_TABLESTYLE")
            End Get
        End Property
        Public ReadOnly Property VisualStyleDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_VISUALSTYLE")
            End Get
        End Property
        Public ReadOnly Property MLeaderStyleDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_MLEADERSTYLE")
            End Get
        End Property
        Public ReadOnly Property MLStyleDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_MLINESTYLE")
            End Get
        End Property
        Public ReadOnly Property PlotStyleNameDictionaryId As ObjectId
            Get
                Return NodEntry("ACAD_PLOTSTYLENAME")
            End Get
        End Property
        Public ReadOnly Property ByLayerLinetype As ObjectId
            Get
                Return DirectCast(LinetypeTableId.Obj, LinetypeTable)("ByLayer")
            End Get
        End Property
        Public ReadOnly Property ByBlockLinetype As ObjectId
            Get
                Return DirectCast(LinetypeTableId.Obj, LinetypeTable)("ByBlock")
            End Get
        End Property
        Public ReadOnly Property ContinuousLinetype As ObjectId
            Get
                Return DirectCast(LinetypeTableId.Obj, LinetypeTable)("Continuous")
            End Get
        End Property
        Public ReadOnly Property LayerZero As ObjectId
            Get
                Return DirectCast(LayerTableId.Obj, LayerTable)("0")
            End Get
        End Property

        Public Property Clayer As ObjectId
        Public Property Textstyle As ObjectId
        Public Property Dimstyle As ObjectId
        Public Property Tablestyle As ObjectId
        Public Property Celtype As ObjectId
        Public Property CurrentSpaceId As ObjectId
        Public Property Cecolor As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
        Public Property Celweight As LineWeight = LineWeight.ByLayer
        Public Property Celtscale As Double = 1
        Public Property Ltscale As Double = 1
        Public Property Textsize As Double = 0.2
        Public Property Dimscale As Double = 1
        Public Property Measurement As MeasurementValue = MeasurementValue.English
        Public Property Insunits As UnitsValue = UnitsValue.Inches
        Public Property Lunits As Integer = 2
        Public Property Luprec As Integer = 4
        Public Property Pdmode As Integer
        Public Property Pdsize As Double
        Public Property TileMode As Boolean = True
        Public Property Pickstyle As Integer = 1
        Public Property Isolines As Integer = 4
        Public Property Facetres As Double = 0.5
        Public Property DispSilh As Boolean
        Public Property Orthomode As Boolean
        Public Property Angbase As Double
        Public Property Angdir As Boolean
        Public Property Elevation As Double
        Public Property Thickness As Double
        Public Property Ucsorg As Point3d
        Public Property Ucsxdir As Vector3d = Vector3d.XAxis
        Public Property Ucsydir As Vector3d = Vector3d.YAxis
        Public Property Extmin As Point3d
        Public Property Extmax As Point3d
        Public Property Limmin As Point2d
        Public Property Limmax As Point2d = New Point2d(12, 9)
        Public Property Insbase As Point3d
        Public Property Visretain As Boolean = True
        Public Property Fillmode As Boolean = True
        Public Property LineWeightDisplay As Boolean
        Public Property Cmaterial As ObjectId
        Public Property Psltscale As Boolean = True
        Public Property MLeaderstyle As ObjectId
        Public Property Cannoscale As Object
        Public Property RetainOriginalThumbnailBitmap As Boolean
        Public Property ThumbnailBitmap As System.Drawing.Bitmap
        Public Property Filename As String = ""
        Public ReadOnly Property OriginalFileName As String
            Get
                Return Filename
            End Get
        End Property
        Public Property IsBeingDestroyed As Boolean
        ''' <summary>
        ''' Always 0 in this stub, unlike AutoCAD, where it counts the saves made to the drawing.
        ''' </summary>
        Public ReadOnly Property NumberOfSaves As Integer
            Get
                Return 0
            End Get
        End Property
        Public Property Modelspace As ObjectId
        Public ReadOnly Property CurrentViewportTableRecordId As ObjectId
            Get
                Return DirectCast(ViewportTableId.Obj, ViewportTable)("*Active")
            End Get
        End Property
        ''' <summary>
        ''' Each read builds a new, empty manager, so this stub holds no annotation scales, unlike
        ''' AutoCAD.
        ''' </summary>
        Public ReadOnly Property ObjectContextManager As ObjectContextManager
            Get
                Return New ObjectContextManager()
            End Get
        End Property

        ''' <summary>
        ''' doBestFit is ignored in this stub; only model space is measured, entities whose
        ''' GeometricExtents throws are skipped, and with nothing measured Extmin and Extmax keep
        ''' their old values.
        ''' </summary>
        Public Sub UpdateExt(doBestFit As Boolean)
            Dim e As New Extents3d() : Dim any = False
            Dim ms = DirectCast(DirectCast(BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            For Each id As ObjectId In ms
                Dim en = TryCast(id.Obj, Entity)
                If en Is Nothing OrElse en.IsErased Then Continue For
                Try
                    Dim g = en.GeometricExtents
                    e.AddExtents(g) : any = True
                Catch
                End Try
            Next
            If any Then Extmin = e.MinPoint : Extmax = e.MaxPoint
        End Sub

        Public Function TryGetObjectId(h As Handle, ByRef id As ObjectId) As Boolean
            Dim o As DBObject = Nothing
            If _byHandle.TryGetValue(h.Value, o) Then id = New ObjectId(o) : Return True
            id = ObjectId.Null : Return False
        End Function
        ''' <summary>
        ''' createIfNotFound and identifier are ignored: an unknown handle always throws InvalidKey
        ''' here, whereas AutoCAD can create an id for the handle when createIfNotFound is True.
        ''' </summary>
        Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, identifier As Integer) As ObjectId
            Dim id As ObjectId
            If TryGetObjectId(objHandle, id) Then Return id
            Throw New Runtime.Exception(ErrorStatus.InvalidKey)
        End Function

        ' ---- files: the stand-in's own drawing format (see DrawingFile.vb) ----
        Public Sub SaveAs(fileName As String, version As DwgVersion)
            ' The version argument is ignored here: unlike AutoCAD, which writes a DWG file of the
            ' requested release, this stub always writes the format of DrawingFile.Save.
            DrawingFile.Save(Me, fileName)
            Me.Filename = fileName
        End Sub
        ''' <summary>
        ''' bBakAndRename and security are ignored in this stub, so no backup file is made, unlike
        ''' AutoCAD when bBakAndRename is True.
        ''' </summary>
        Public Sub SaveAs(fileName As String, bBakAndRename As Boolean, version As DwgVersion, security As Object)
            SaveAs(fileName, version)
        End Sub
        Public Sub SaveAs(fileName As String, security As Object)
            SaveAs(fileName, DwgVersion.Current)
        End Sub
        Public Sub Save()
            DrawingFile.Save(Me, Filename)
        End Sub
        ''' <summary>
        ''' mode, allowCPConversion and password are ignored in this stub; it reads the format
        ''' DrawingFile.Save writes, not a DWG file as AutoCAD does.
        ''' </summary>
        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String)
            DrawingFile.Load(Me, fileName)
            Me.Filename = fileName
        End Sub
        Public Sub ReadDwgFile(fileName As String, mode As IO.FileShare, allowCPConversion As Boolean, password As String)
            ReadDwgFile(fileName, FileOpenMode.OpenForReadAndAllShare, allowCPConversion, password)
        End Sub
        ''' <summary>
        ''' precision and version are ignored; unlike AutoCAD, which writes a DXF file, this stub
        ''' writes the same format as SaveAs.
        ''' </summary>
        Public Sub DxfOut(fileName As String, precision As Integer, version As DwgVersion)
            DrawingFile.Save(Me, fileName)
        End Sub
        ''' <summary>
        ''' logFilename is ignored, and the file is read as DrawingFile's format, not as DXF as in
        ''' AutoCAD.
        ''' </summary>
        Public Sub DxfIn(fileName As String, logFilename As String)
            DrawingFile.Load(Me, fileName)
        End Sub
        ''' <summary>
        ''' An empty body here; in AutoCAD this loads every object still on disk and can close the
        ''' input file.
        ''' </summary>
        Public Sub CloseInput(closeFile As Boolean)
        End Sub

        ''' <summary>Copies the objects (with their geometry) into the owner record of another (or this) drawing.</summary>
        Public Sub WblockCloneObjects(ids As ObjectIdCollection, ownerId As ObjectId, idMap As IdMapping, cloning As DuplicateRecordCloning, deferTranslation As Boolean)
            ' deferTranslation is ignored and BeginDeepCloneTranslation is never raised in this
            ' stub.
            Dim owner = ownerId.Obj
            For Each id As ObjectId In ids
                Dim src = id.Obj
                If src Is Nothing Then Continue For
                Dim c = CloneInto(src, owner, cloning)
                If idMap IsNot Nothing Then idMap.Add(New IdPair(id, c.ObjectId, True, True, True))
            Next
        End Sub
        Public Sub DeepCloneObjects(ids As ObjectIdCollection, ownerId As ObjectId, idMap As IdMapping, deferTranslation As Boolean)
            WblockCloneObjects(ids, ownerId, idMap, DuplicateRecordCloning.Ignore, deferTranslation)
        End Sub
        Private Shared Function CloneInto(src As DBObject, owner As DBObject, cloning As DuplicateRecordCloning) As DBObject
            Dim c = DirectCast(src.Clone(), DBObject)
            Dim db = owner.Database
            If TypeOf owner Is BlockTableRecord AndAlso TypeOf c Is Entity Then
                Dim en = DirectCast(c, Entity)
                en.RebindTo(db, src.Database)
                DirectCast(owner, BlockTableRecord).AppendEntity(en)
            ElseIf TypeOf owner Is SymbolTable AndAlso TypeOf c Is SymbolTableRecord Then
                Dim t = DirectCast(owner, SymbolTable)
                Dim name = DirectCast(c, SymbolTableRecord).Name
                If t.Has(name) Then
                    If cloning = DuplicateRecordCloning.Ignore Then Return t(name).Obj
                    t(name).Obj.Erase()
                End If
                t.Add(DirectCast(c, SymbolTableRecord))
                If TypeOf c Is BlockTableRecord Then
                    Dim srcB = DirectCast(src, BlockTableRecord), dstB = DirectCast(c, BlockTableRecord)
                    dstB.ClearEntities()
                    For Each eid As ObjectId In srcB
                        CloneInto(eid.Obj, dstB, cloning)
                    Next
                End If
            ElseIf TypeOf owner Is DBDictionary Then
                Dim d = DirectCast(owner, DBDictionary)
                Dim key = src.Database.FindOwnerKey(src)
                d.SetAt(If(key, "*" & src.Handle.ToString()), c)
            Else
                db.AddObject(c)
            End If
            Return c
        End Function
        Friend Function FindOwnerKey(o As DBObject) As String
            Dim d = TryCast(o.OwnerId.Obj, DBDictionary)
            If d Is Nothing Then Return Nothing
            Return d.NameAt(o.ObjectId)
        End Function
        ''' <summary>Makes a new drawing holding copies of the given entities in its model space.</summary>
        Public Function Wblock(ids As ObjectIdCollection, basePoint As Point3d) As Database
            ' basePoint is ignored in this stub, so the new drawing's Insbase stays at the origin,
            ' unlike AutoCAD, which uses it as the new drawing's base point.
            Dim nd = New Database(True, True)
            Dim ms = DirectCast(nd.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace)
            nd.WblockCloneObjects(ids, ms, New IdMapping(), DuplicateRecordCloning.Ignore, False)
            Return nd
        End Function
        Public Function Wblock() As Database
            Dim ms = DirectCast(DirectCast(BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            Return Wblock(New ObjectIdCollection(ms.Cast(Of ObjectId)()), Point3d.Origin)
        End Function
        Public Function Wblock(blockId As ObjectId) As Database
            Dim b = DirectCast(blockId.Obj, BlockTableRecord)
            Return Wblock(New ObjectIdCollection(b.Cast(Of ObjectId)()), b.Origin)
        End Function
        ''' <summary>Inserts another drawing's model space as a block definition named blockName.</summary>
        Public Function Insert(blockName As String, source As Database, preserveSourceDatabase As Boolean) As ObjectId
            Dim bt = DirectCast(BlockTableId.Obj, BlockTable)
            Dim btr As BlockTableRecord
            If bt.Has(blockName) Then
                btr = DirectCast(bt(blockName).Obj, BlockTableRecord)
            Else
                btr = New BlockTableRecord() With {.Name = blockName}
                bt.Add(btr)
            End If
            Dim sms = DirectCast(DirectCast(source.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            For Each id As ObjectId In sms
                If id.Obj Is Nothing OrElse id.Obj.IsErased Then Continue For
                CloneInto(id.Obj, btr, DuplicateRecordCloning.Ignore)
            Next
            Return btr.ObjectId
        End Function
        Public Sub Insert(transform As Matrix3d, source As Database, preserveSourceDatabase As Boolean)
            Dim ms = DirectCast(DirectCast(BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            Dim sms = DirectCast(DirectCast(source.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            For Each id As ObjectId In sms
                If id.Obj Is Nothing OrElse id.Obj.IsErased Then Continue For
                Dim c = DirectCast(CloneInto(id.Obj, ms, DuplicateRecordCloning.Ignore), Entity)
                c.TransformBy(transform)
            Next
        End Sub

        ''' <summary>Leaves in ids the objects nothing else refers to (records not used by any entity).</summary>
        Public Sub Purge(ids As ObjectIdCollection)
            Dim used As New HashSet(Of DBObject)
            For Each o In Objects
                Dim en = TryCast(o, Entity)
                If en Is Nothing OrElse en.IsErased Then Continue For
                If Not en.LayerId.IsNull Then used.Add(en.LayerId.Obj)
                If Not en.MaterialId.IsNull Then used.Add(en.MaterialId.Obj)
                If Not en.LinetypeId.IsNull Then used.Add(en.LinetypeId.Obj)
                Dim br = TryCast(en, BlockReference)
                If br IsNot Nothing AndAlso Not br.BlockTableRecord.IsNull Then used.Add(br.BlockTableRecord.Obj)
                Dim s = TryCast(en, Solid3d)
                If s IsNot Nothing Then
                    For Each m In s.FaceMaterials.Values
                        If Not m.IsNull Then used.Add(m.Obj)
                    Next
                End If
            Next
            If Not Clayer.IsNull Then used.Add(Clayer.Obj)
            For i = ids.Count - 1 To 0 Step -1
                Dim o = ids(i).Obj
                Dim keep = o Is Nothing OrElse used.Contains(o)
                Dim rec = TryCast(o, SymbolTableRecord)
                If rec IsNot Nothing Then
                    Dim n = rec.Name
                    If n = "0" OrElse n.StartsWith("*", StringComparison.Ordinal) OrElse String.Equals(n, "Standard", StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(n, "ByLayer", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(n, "ByBlock", StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(n, "Continuous", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(n, "ACAD", StringComparison.OrdinalIgnoreCase) Then keep = True
                    If TypeOf rec Is BlockTableRecord AndAlso DirectCast(rec, BlockTableRecord).IsLayout Then keep = True
                End If
                Dim mat = TryCast(o, Material)
                If mat IsNot Nothing AndAlso {"ByLayer", "ByBlock", "Global"}.Contains(mat.Name, StringComparer.OrdinalIgnoreCase) Then keep = True
                If keep Then ids.RemoveAt(i)
            Next
        End Sub
        ''' <summary>
        ''' An empty body: in this stub nothing is removed from the graph, unlike AutoCAD.
        ''' </summary>
        Public Sub Purge(ids As ObjectIdGraph)
        End Sub
        ''' <summary>
        ''' An empty body: this stub neither checks nor repairs the drawing, unlike AutoCAD.
        ''' </summary>
        Public Sub Audit(fixErrors As Boolean, echo As Boolean)
        End Sub
        ''' <summary>
        ''' Always a new graph reporting one blank node here, whatever xrefs the drawing holds.
        ''' </summary>
        Public Function GetHostDwgXrefGraph(includeGhosts As Boolean) As XrefGraph
            Return New XrefGraph()
        End Function
        ''' <summary>
        ''' This method and DetachXref, BindXrefs and ReloadXrefs below have empty bodies in this
        ''' stub, unlike AutoCAD, where they resolve, bind, detach or reload external references.
        ''' </summary>
        Public Sub ResolveXrefs(useThreadEngine As Boolean, doNewOnly As Boolean)
        End Sub
        Public Sub BindXrefs(ids As ObjectIdCollection, insertBind As Boolean)
        End Sub
        Public Sub DetachXref(id As ObjectId)
        End Sub
        Public Sub ReloadXrefs(ids As ObjectIdCollection)
        End Sub
        ''' <summary>
        ''' Unlike AutoCAD, which makes an external reference block linked to the file, this stub
        ''' reads the file into a new drawing and copies its model space into an ordinary block, so
        ''' the result reports IsFromExternalReference as False and does not follow later changes to
        ''' the file.
        ''' </summary>
        Public Function AttachXref(fileName As String, blockName As String) As ObjectId
            Dim src As New Database(False, True)
            src.ReadDwgFile(fileName, FileOpenMode.OpenForReadAndAllShare, False, "")
            Return Insert(blockName, src, False)
        End Function
        ''' <summary>
        ''' An empty body: this stub keeps no undo record.
        ''' </summary>
        Public Sub DisableUndoRecording(disable As Boolean)
        End Sub
        Public Sub SetSystemVariable(name As String, value As Object)
            HeaderVars(name) = value
        End Sub

        Public Shared Function FromWorkingDatabase() As Database
            Return HostApplicationServices.WorkingDatabase
        End Function

        ''' <summary>
        ''' This class never raises any of these events, so handlers added to them are not called,
        ''' unlike AutoCAD.
        ''' </summary>
        Public Event ObjectAppended As ObjectEventHandler
        Public Event ObjectErased As ObjectErasedEventHandler
        Public Event ObjectModified As ObjectEventHandler
        Public Event BeginSave As DatabaseIOEventHandler
        Public Event SaveComplete As DatabaseIOEventHandler
        Public Event BeginDeepCloneTranslation As IdMappingEventHandler
        Public Event SystemVariableChanged As EventHandler
    End Class

    Public Delegate Sub DatabaseIOEventHandler(sender As Object, e As DatabaseIOEventArgs)
    Public Class DatabaseIOEventArgs
        Inherits EventArgs
        Public Property FileName As String
    End Class
    Public Delegate Sub IdMappingEventHandler(sender As Object, e As IdMappingEventArgs)
    Public Class IdMappingEventArgs
        Inherits EventArgs
        Public Property IdMapping As IdMapping
    End Class

    Public Class ObjectIdGraph
    End Class
    Public Class ObjectContextManager
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public Function GetContextCollection(name As String) As ObjectContextCollection
            Return New ObjectContextCollection()
        End Function
    End Class
    Public Class ObjectContextCollection
        Inherits List(Of Object)
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public ReadOnly Property CurrentContext As Object
            Get
                Return Nothing
            End Get
        End Property
        Public Function HasContext(name As String) As Boolean
            Return False
        End Function
        Public Function GetContext(name As String) As Object
            Return Nothing
        End Function
    End Class
    Public Class XrefGraph
        ''' <summary>
        ''' Always 1 in this stub, and GetXrefNode returns a new blank node for any index.
        ''' </summary>
        Public ReadOnly Property NumNodes As Integer
            Get
                Return 1
            End Get
        End Property
        Public Function GetXrefNode(i As Integer) As XrefGraphNode
            Return New XrefGraphNode()
        End Function
        Public ReadOnly Property HostDrawing As XrefGraphNode
            Get
                Return New XrefGraphNode()
            End Get
        End Property
    End Class
    Public Class XrefGraphNode
        Public Property Name As String = ""
        Public Property BlockTableRecordId As ObjectId
        Public Property Database As Database
        Public Property XrefStatus As XrefStatus = XrefStatus.Resolved
        Public Property IsNested As Boolean
        Public Property NumIn As Integer
        Public Property NumOut As Integer
    End Class
    Public Enum XrefStatus
        NotAnXref = 0
        Resolved = 1
        Unloaded = 2
        Unreferenced = 3
        FileNotFound = 4
        Unresolved = 5
    End Enum

    Public NotInheritable Class HostApplicationServices
        Public Shared Property WorkingDatabase As Database
        Public Shared Property Current As New HostServices()
    End Class
    Public Class HostServices
        ''' <summary>
        ''' db and hint are ignored: the name is checked only as given (relative to the current
        ''' directory), with no search of support paths as AutoCAD does.
        ''' </summary>
        Public Function FindFile(fileName As String, db As Database, hint As FindFileHint) As String
            If IO.File.Exists(fileName) Then Return IO.Path.GetFullPath(fileName)
            Throw New Runtime.Exception(ErrorStatus.FileNotFound)
        End Function
        Public Property Program As String = "acad"
        Public Property Product As String = "AutoCAD"
        Public Property UserRegistryProductRootKey As String = "Software\Autodesk\AutoCAD"
        Public Property MachineRegistryProductRootKey As String = "Software\Autodesk\AutoCAD"
    End Class
    Public Enum FindFileHint
        [Default] = 0
        FontFile = 1
        CompiledShapeFile = 2
        TrueTypeFontFile = 3
        EmbeddedImageFile = 4
        XRefDrawing = 5
        PatternFile = 6
    End Enum

    Public Enum DwgVersion
        Current = 33
        Newest = 33
        AC1015 = 23
        AC1018 = 25
        AC1021 = 27
        AC1024 = 29
        AC1027 = 31
        AC1032 = 33
        MC0To0 = 0
    End Enum
    Public Enum FileOpenMode
        OpenForReadAndReadShare = 1
        OpenForReadAndWriteNoShare = 2
        OpenForReadAndAllShare = 3
        OpenTryForReadShare = 4
    End Enum
    Public Enum MeasurementValue
        English = 0
        Metric = 1
    End Enum
    Public Enum UnitsValue
        Undefined = 0
        Inches = 1
        Feet = 2
        Miles = 3
        Millimeters = 4
        Centimeters = 5
        Meters = 6
        Kilometers = 7
    End Enum
    Public Enum LineWeight
        ByLineWeightDefault = -3
        ByBlock = -2
        ByLayer = -1
        LineWeight000 = 0
        LineWeight005 = 5
        LineWeight009 = 9
        LineWeight013 = 13
        LineWeight015 = 15
        LineWeight018 = 18
        LineWeight020 = 20
        LineWeight025 = 25
        LineWeight030 = 30
        LineWeight035 = 35
        LineWeight040 = 40
        LineWeight050 = 50
        LineWeight053 = 53
        LineWeight060 = 60
        LineWeight070 = 70
        LineWeight080 = 80
        LineWeight090 = 90
        LineWeight100 = 100
        LineWeight106 = 106
        LineWeight120 = 120
        LineWeight140 = 140
        LineWeight158 = 158
        LineWeight200 = 200
        LineWeight211 = 211
    End Enum

    ' ---------------- symbol tables ----------------

    Public Class SymbolTable
        Inherits DBObject
        Implements IEnumerable(Of ObjectId)
        Friend ReadOnly Records As New List(Of SymbolTableRecord)
        Public Function Add(rec As SymbolTableRecord) As ObjectId
            If String.IsNullOrEmpty(rec.Name) AndAlso TypeOf rec Is BlockTableRecord Then rec.Name = "*U" & (Records.Count + 1).ToString()
            If Has(rec.Name) AndAlso Not rec.Name.StartsWith("*U", StringComparison.Ordinal) Then Throw New Runtime.Exception(ErrorStatus.DuplicateRecordName)
            If _db IsNot Nothing Then _db.AddObject(rec)
            rec._owner = ObjectId
            Records.Add(rec)
            Return rec.ObjectId
        End Function
        Public Function Has(name As String) As Boolean
            Return Find(name) IsNot Nothing
        End Function
        Public Function Has(id As ObjectId) As Boolean
            Return Records.Any(Function(r) r Is id.Obj AndAlso Not r.IsErased)
        End Function
        Friend Function Find(name As String) As SymbolTableRecord
            If name Is Nothing Then Return Nothing
            Return Records.FirstOrDefault(Function(r) Not r.IsErased AndAlso String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Dim r = Find(name)
                If r Is Nothing Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
                Return r.ObjectId
            End Get
        End Property
        Public Function GetEnumerator() As SymbolTableEnumerator
            Return New SymbolTableEnumerator(Records.Where(Function(r) Not r.IsErased).Select(Function(r) r.ObjectId).ToList().GetEnumerator())
        End Function
        Private Function GetEnumerator2() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        ''' <summary>
        ''' Returns the same table, whose enumerator skips erased records, so unlike AutoCAD erased
        ''' records are not listed through this property.
        ''' </summary>
        Public ReadOnly Property IncludingErased As SymbolTable
            Get
                Return Me
            End Get
        End Property
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            Dim f = GetType(SymbolTable).GetField("Records", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            f.SetValue(Me, New List(Of SymbolTableRecord)())
        End Sub
    End Class
    ''' <summary>An enumerator over a list the stand-in keeps; the named AutoCAD enumerators are this.</summary>
    Public MustInherit Class ListEnumerator(Of T)
        Implements IEnumerator(Of T)
        Private ReadOnly _e As IEnumerator(Of T)
        Friend Sub New(e As IEnumerator(Of T))
            _e = e
        End Sub
        Public ReadOnly Property Current As T Implements IEnumerator(Of T).Current
            Get
                Return _e.Current
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return _e.Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return _e.MoveNext()
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _e.Reset()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
    Public Class SymbolTableEnumerator
        Inherits ListEnumerator(Of ObjectId)
        Friend Sub New(e As IEnumerator(Of ObjectId))
            MyBase.New(e)
        End Sub
    End Class

    Public Class SymbolTableRecord
        Inherits DBObject
        Public Property Name As String = ""
        Public ReadOnly Property IsDependent As Boolean
            Get
                Return Name.Contains("|")
            End Get
        End Property
        ''' <summary>
        ''' Always True in this stub, even for a dependent name containing "|".
        ''' </summary>
        Public ReadOnly Property IsResolved As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Class BlockTable
        Inherits SymbolTable
    End Class
    Public Class LayerTable
        Inherits SymbolTable
        ''' <summary>
        ''' An empty body; in this stub IsUsed is computed on each read, so this call is not needed
        ''' first as it is in AutoCAD.
        ''' </summary>
        Public Sub GenerateUsageData()
        End Sub
    End Class
    Public Class TextStyleTable
        Inherits SymbolTable
    End Class
    Public Class LinetypeTable
        Inherits SymbolTable
    End Class
    Public Class RegAppTable
        Inherits SymbolTable
    End Class
    Public Class DimStyleTable
        Inherits SymbolTable
    End Class
    Public Class ViewTable
        Inherits SymbolTable
    End Class
    Public Class UcsTable
        Inherits SymbolTable
    End Class
    Public Class ViewportTable
        Inherits SymbolTable
    End Class

    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable(Of ObjectId)
        Public Const ModelSpace As String = "*Model_Space"
        Public Const PaperSpace As String = "*Paper_Space"
        Friend _entities As New List(Of Entity)
        Public Property Origin As Point3d
        Public Property Comments As String = ""
        Public Property PathName As String = ""
        Public Property Explodable As Boolean = True
        Public Property BlockScaling As BlockScaling
        Public Property Units As UnitsValue
        Public Property LayoutId As ObjectId
        Public Property PreviewIcon As System.Drawing.Bitmap
        Public ReadOnly Property IsLayout As Boolean
            Get
                Return Name.StartsWith("*Model_Space", StringComparison.OrdinalIgnoreCase) OrElse Name.StartsWith("*Paper_Space", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property IsAnonymous As Boolean
            Get
                Return Name.StartsWith("*", StringComparison.Ordinal) AndAlso Not IsLayout
            End Get
        End Property
        ''' <summary>
        ''' These properties and XrefStatus below return fixed values in this stub, so no block ever
        ''' reports itself as an xref, overlay or dynamic block.
        ''' </summary>
        Public ReadOnly Property IsFromExternalReference As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsFromOverlayReference As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property XrefStatus As XrefStatus
            Get
                Return XrefStatus.NotAnXref
            End Get
        End Property
        Public ReadOnly Property HasAttributeDefinitions As Boolean
            Get
                Return _entities.Any(Function(e) TypeOf e Is AttributeDefinition AndAlso Not e.IsErased)
            End Get
        End Property
        Public Function AppendEntity(e As Entity) As ObjectId
            If _db Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NotApplicable, "The block is not in a database.")
            _db.AddObject(e)
            e._owner = ObjectId
            If e.LayerId.IsNull Then e.LayerId = _db.Clayer
            _entities.Add(e)
            Return e.ObjectId
        End Function
        Friend Sub ClearEntities()
            _entities = New List(Of Entity)
        End Sub
        Friend Sub RemoveEntity(e As Entity)
            _entities.Remove(e)
        End Sub
        Public Function GetEnumerator() As BlockTableRecordEnumerator
            Return New BlockTableRecordEnumerator(_entities.Where(Function(e) Not e.IsErased).Select(Function(e) e.ObjectId).ToList().GetEnumerator())
        End Function
        Private Function GetEnumerator2() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        ''' <summary>
        ''' Returns the same record, whose enumerator skips erased entities, so unlike AutoCAD
        ''' erased entities are not listed through this property.
        ''' </summary>
        Public ReadOnly Property IncludingErased As BlockTableRecord
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' directOnly is ignored: only references inserting this record directly are found, never
        ''' references nested in other blocks, unlike AutoCAD when directOnly is False.
        ''' </summary>
        Public Function GetBlockReferenceIds(directOnly As Boolean, includeErased As Boolean) As ObjectIdCollection
            Dim r As New ObjectIdCollection()
            If _db Is Nothing Then Return r
            For Each o In _db.Objects
                Dim br = TryCast(o, BlockReference)
                If br IsNot Nothing AndAlso (includeErased OrElse Not br.IsErased) AndAlso br.BlockTableRecord.Obj Is Me Then r.Add(br.ObjectId)
            Next
            Return r
        End Function
        ''' <summary>
        ''' Always an empty collection here, and UpdateAnonymousBlocks below does nothing.
        ''' </summary>
        Public Function GetAnonymousBlockIds() As ObjectIdCollection
            Return New ObjectIdCollection()
        End Function
        Public Sub UpdateAnonymousBlocks()
        End Sub
        Public ReadOnly Property DrawOrderTableId As ObjectId
            Get
                Return ObjectId.Null
            End Get
        End Property
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _entities = New List(Of Entity)
        End Sub
    End Class
    Public Class BlockTableRecordEnumerator
        Inherits ListEnumerator(Of ObjectId)
        Friend Sub New(e As IEnumerator(Of ObjectId))
            MyBase.New(e)
        End Sub
    End Class

    Public Enum BlockScaling
        Any = 0
        Uniform = 1
    End Enum

    Public Class LayerTableRecord
        Inherits SymbolTableRecord
        Public Property Color As Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
        Public Property IsOff As Boolean
        Public Property IsFrozen As Boolean
        Public Property IsLocked As Boolean
        Public Property IsPlottable As Boolean = True
        Public Property IsHidden As Boolean
        Public Property IsReconciled As Boolean = True
        Public Property ViewportVisibilityDefault As Boolean
        Public Property LinetypeObjectId As ObjectId
        Public Property LineWeight As LineWeight = LineWeight.ByLineWeightDefault
        Public Property MaterialId As ObjectId
        Public Property Transparency As Transparency
        Public Property Description As String = ""
        Public Property PlotStyleName As String = "Normal"
        ''' <summary>
        ''' Checked live against every entity of the drawing, without needing GenerateUsageData
        ''' first.
        ''' </summary>
        Public ReadOnly Property IsUsed As Boolean
            Get
                If _db Is Nothing Then Return False
                Return _db.Objects.Any(Function(o) TypeOf o Is Entity AndAlso Not o.IsErased AndAlso DirectCast(o, Entity).LayerId.Obj Is Me)
            End Get
        End Property
        Public ReadOnly Property IsErased2 As Boolean
            Get
                Return IsErased
            End Get
        End Property
        Public Function GetViewportOverrides(vpId As ObjectId) As Object
            Return Nothing
        End Function
    End Class

    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
        Public Property FileName As String = ""
        Public Property BigFontFileName As String = ""
        Public Property TextSize As Double
        Public Property XScale As Double = 1
        Public Property ObliquingAngle As Double
        Public Property PriorSize As Double = 0.2
        Public Property IsShapeFile As Boolean
        Public Property IsVertical As Boolean
        Public Property FlagBits As Byte
        Public Property Font As GraphicsInterface.FontDescriptor
        Public Property Annotative As AnnotativeStates
    End Class
    Public Class LinetypeTableRecord
        Inherits SymbolTableRecord
        Public Property AsciiDescription As String = ""
        Public Property Comments As String = ""
        Public Property PatternLength As Double
        Public Property NumDashes As Integer
    End Class
    Public Class RegAppTableRecord
        Inherits SymbolTableRecord
    End Class
    Public Class DimStyleTableRecord
        Inherits SymbolTableRecord
        Public Property Dimscale As Double = 1
        Public Property Dimtxt As Double = 0.18
        Public Property Dimasz As Double = 0.18
        Public Property Dimdec As Integer = 4
        Public Property Dimtad As Integer
        Public Property Dimclrt As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
        Public Property Dimtxsty As ObjectId
    End Class
    Public Class AbstractViewTableRecord
        Inherits SymbolTableRecord
        Public Property CenterPoint As Point2d
        Public Property Height As Double = 9
        Public Property Width As Double = 12
        Public Property Target As Point3d
        Public Property ViewDirection As Vector3d = Vector3d.ZAxis
        Public Property ViewTwist As Double
        Public Property LensLength As Double = 50
        Public Property FrontClipDistance As Double
        Public Property BackClipDistance As Double
        Public Property PerspectiveEnabled As Boolean
        Public Property VisualStyleId As ObjectId
        Public Property Ucs As CoordinateSystem3d
        Public Property UcsOrthographic As Object
        Public Property Elevation As Double
        Public Sub SetUcs(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            Ucs = New CoordinateSystem3d(origin, xAxis, yAxis)
        End Sub
        Public Sub SetUcsToWorld()
            Ucs = New CoordinateSystem3d(Point3d.Origin, Vector3d.XAxis, Vector3d.YAxis)
        End Sub
        ''' <summary>
        ''' An empty body in this stub: unlike AutoCAD, Ucs is not set from the given UCS record.
        ''' </summary>
        Public Sub SetUcs(ucsId As ObjectId)
        End Sub
    End Class
    Public Class ViewTableRecord
        Inherits AbstractViewTableRecord
        Public Property CategoryName As String = ""
        Public Property IsPaperspaceView As Boolean
        Public Property ViewAssociatedToViewport As Boolean
    End Class
    Public Class ViewportTableRecord
        Inherits AbstractViewTableRecord
        Public Property IconAtOrigin As Boolean
        Public Property GridEnabled As Boolean
        Public Property IconEnabled As Boolean = True
        Public Property LowerLeftCorner As Point2d
        Public Property UpperRightCorner As Point2d = New Point2d(1, 1)
    End Class
    Public Class UcsTableRecord
        Inherits SymbolTableRecord
        Public Property Origin As Point3d
        Public Property XAxis As Vector3d = Vector3d.XAxis
        Public Property YAxis As Vector3d = Vector3d.YAxis
    End Class

    ' ---------------- dictionaries' objects ----------------

    Public Class Material
        Inherits DBObject
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property Diffuse As New MaterialDiffuseComponent()
        Public Property Ambient As New MaterialColor()
        Public Property Specular As New MaterialSpecularComponent()
        Public Property Reflection As New MaterialMap()
        Public Property Opacity As New MaterialOpacityComponent()
        Public Property Bump As New MaterialMap()
        Public Property Refraction As New MaterialRefractionComponent()
        Public Property Translucence As Double
        Public Property SelfIllumination As Double
        Public Property Reflectivity As Double
        Public Property IlluminationModel As Integer
        Public Property Mode As Integer
        Public Property ChannelFlags As Integer
        Public Property ColorBleedScale As Double = 1
        Public Property IndirectBumpScale As Double = 1
        Public Property ReflectanceScale As Double = 1
        Public Property TransmittanceScale As Double = 1
        Public Property TwoSided As Boolean = True
        Public Property Luminance As Double
        Public Property IsRenamable As Boolean = True
    End Class
    Public Class Group
        Inherits DBObject
        Private _ids As New List(Of ObjectId)
        Public Sub New()
        End Sub
        Public Sub New(description As String, selectable As Boolean)
            Me.Description = description : Me.Selectable = selectable
        End Sub
        Public Property Description As String = ""
        Public Property Selectable As Boolean = True
        Public Property Name As String = ""
        Public ReadOnly Property IsAnonymous As Boolean
            Get
                Return Name.StartsWith("*")
            End Get
        End Property
        Public Sub Append(id As ObjectId)
            _ids.Add(id)
        End Sub
        Public Sub Append(ids As ObjectIdCollection)
            _ids.AddRange(ids)
        End Sub
        Public Sub InsertAt(index As Integer, ids As ObjectIdCollection)
            _ids.InsertRange(Math.Min(index, _ids.Count), ids)
        End Sub
        Public Sub InsertAt(index As Integer, id As ObjectId)
            _ids.Insert(Math.Min(index, _ids.Count), id)
        End Sub
        Public Sub Remove(id As ObjectId)
            _ids.Remove(id)
        End Sub
        Public Sub Clear()
            _ids.Clear()
        End Sub
        Public Function GetAllEntityIds() As ObjectId()
            Return _ids.ToArray()
        End Function
        Public ReadOnly Property NumEntities As Integer
            Get
                Return _ids.Count
            End Get
        End Property
        Public Function Has(e As Entity) As Boolean
            Return _ids.Contains(e.ObjectId)
        End Function
        Public Sub SetAnonymous()
            Name = "*A"
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _ids = New List(Of ObjectId)(DirectCast(src, Group)._ids)
        End Sub
    End Class

    Public Class PlotSettings
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(modelType As Boolean)
            Me.ModelType = modelType
        End Sub
        Public Property ModelType As Boolean
        Public Property PlotSettingsName As String = ""
        Public Property PlotConfigurationName As String = "None"
        Public Property CanonicalMediaName As String = ""
        Public Property CurrentStyleSheet As String = ""
        Public Property PlotRotation As PlotRotation
        Public Property PlotType As PlotType
        Public Property PlotCentered As Boolean
        Public Property PlotPaperUnits As PlotPaperUnit
        Public Property PlotViewportBorders As Boolean
        Public Property ScaleLineweights As Boolean
        Public Property PrintLineweights As Boolean = True
        Public Property PlotPlotStyles As Boolean = True
        Public Property ShowPlotStyles As Boolean
        Public Property PlotHidden As Boolean
        Public Property ShadePlot As PlotSettingsShadePlotType
        Public Property PlotWindowArea As Extents2d
        Public Property StdScaleType As StdScaleType
        Public Property UseStandardScale As Boolean
        Public Property PlotOrigin As Point2d
        Public Property CustomPrintScale As CustomScale
        Public Property PlotPaperSize As Point2d = New Point2d(215.9, 279.4)
        Public Property PlotPaperMargins As Extents2d
        Public Property DrawViewportsFirst As Boolean
        ''' <summary>
        ''' Only the fields listed are copied; paper size, margins, origin, custom scale, lineweight
        ''' and shade settings keep their values, unlike AutoCAD, which copies all plot settings.
        ''' </summary>
        Public Sub CopyFrom(other As DBObject)
            Dim p = TryCast(other, PlotSettings)
            If p Is Nothing Then Return
            PlotConfigurationName = p.PlotConfigurationName : CanonicalMediaName = p.CanonicalMediaName
            CurrentStyleSheet = p.CurrentStyleSheet : PlotRotation = p.PlotRotation : PlotType = p.PlotType
            PlotCentered = p.PlotCentered : PlotPaperUnits = p.PlotPaperUnits : PlotWindowArea = p.PlotWindowArea
            StdScaleType = p.StdScaleType : UseStandardScale = p.UseStandardScale
        End Sub
        Public Sub AddToPlotSettingsDictionary(db As Database)
            DirectCast(db.PlotSettingsDictionaryId.Obj, DBDictionary).SetAt(PlotSettingsName, Me)
        End Sub
    End Class
    Public Class Layout
        Inherits PlotSettings
        Public Property LayoutName As String = ""
        Public Property TabOrder As Integer
        Public Property TabSelected As Boolean
        Public Property BlockTableRecordId As ObjectId
        Public Property Limits As Extents2d
        Public Property Extents As Extents3d
        ''' <summary>
        ''' Always an empty collection in this stub, unlike AutoCAD, which lists the viewports of
        ''' the layout's paper space.
        ''' </summary>
        Public Function GetViewports() As ObjectIdCollection
            Return New ObjectIdCollection()
        End Function
        Public Sub Initialize()
        End Sub
    End Class
    Public Structure CustomScale
        Public Sub New(numerator As Double, denominator As Double)
            Me.Numerator = numerator : Me.Denominator = denominator
        End Sub
        Public ReadOnly Property Numerator As Double
        Public ReadOnly Property Denominator As Double
    End Structure
    Public Enum PlotRotation
        Degrees000 = 0
        Degrees090 = 1
        Degrees180 = 2
        Degrees270 = 3
    End Enum
    Public Enum PlotType
        Display = 0
        Extents = 1
        Limits = 2
        View = 3
        Window = 4
        Layout = 5
    End Enum
    Public Enum PlotPaperUnit
        Inches = 0
        Millimeters = 1
        Pixels = 2
    End Enum
    Public Enum PlotSettingsShadePlotType
        AsDisplayed = 0
        Wireframe = 1
        Hidden = 2
        Rendered = 3
        VisualStyle = 4
        RenderPreset = 5
    End Enum
    Public Enum StdScaleType
        ScaleToFit = 0
        StdScale1To1 = 16
    End Enum

    Public Class TableStyle
        Inherits DBObject
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property TextStyle As ObjectId
        Public Property FlowDirection As FlowDirection
        Public Property HorizontalCellMargin As Double = 0.06
        Public Property VerticalCellMargin As Double = 0.06
        Public Property IsTitleSuppressed As Boolean
        Public Property IsHeaderSuppressed As Boolean
        Public Function PostTableStyleToDatabase(db As Database, name As String) As ObjectId
            Me.Name = name
            Return DirectCast(db.TableStyleDictionaryId.Obj, DBDictionary).SetAt(name, Me)
        End Function
        ''' <summary>
        ''' This setter and the three below ignore their arguments in this stub, so the style keeps
        ''' its values.
        ''' </summary>
        Public Sub SetTextHeight(h As Double, rowTypes As Integer)
        End Sub
        Public Sub SetTextStyle(id As ObjectId, rowTypes As Integer)
        End Sub
        Public Sub SetAlignment(a As CellAlignment, rowTypes As Integer)
        End Sub
        Public Sub SetColor(c As Color, rowTypes As Integer)
        End Sub
    End Class
    Public Enum FlowDirection
        TopToBottom = 0
        BottomToTop = 1
        NotSet = 2
        LeftToRight = 3
        RightToLeft = 4
        ByStyle = 5
    End Enum

    ' ---------------- transactions ----------------

    Public Class TransactionManager
        Inherits RXObject
        Private ReadOnly _db As Database
        Friend ReadOnly Stack As New List(Of Transaction)
        Friend Sub New(db As Database)
            _db = db
        End Sub
        Public Function StartTransaction() As Transaction
            Dim t = New Transaction(Me)
            Stack.Add(t)
            Return t
        End Function
        Public Function StartOpenCloseTransaction() As OpenCloseTransaction
            Dim t = New OpenCloseTransaction(Me)
            Stack.Add(t)
            Return t
        End Function
        Public ReadOnly Property TopTransaction As Transaction
            Get
                Return Stack.LastOrDefault()
            End Get
        End Property
        Public ReadOnly Property NumberOfActiveTransactions As Integer
            Get
                Return Stack.Count
            End Get
        End Property
        ''' <summary>
        ''' openErased and forceOpenOnLockedLayer in the overloads below are ignored in this stub.
        ''' </summary>
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Sub AddNewlyCreatedDBObject(o As DBObject, add As Boolean)
            If add AndAlso o._db Is Nothing Then _db.AddObject(o)
            o._isNew = False
        End Sub
        Public Sub QueueForGraphicsFlush()
        End Sub
        Public Sub FlushGraphics()
        End Sub
        Public Sub EnableGraphicsFlush(doIt As Boolean)
        End Sub
        Friend Sub NoteNew(o As DBObject)
            Dim t = TopTransaction
            If t IsNot Nothing Then t.Added.Add(o)
        End Sub
        Friend Sub Finish(t As Transaction, commit As Boolean)
            Dim i = Stack.IndexOf(t)
            If i < 0 Then Return
            ' inner transactions end with their outer one
            For j = Stack.Count - 1 To i + 1 Step -1
                Finish(Stack(j), commit)
            Next
            Stack.Remove(t)
            If commit Then
                Dim parent = TopTransaction
                If parent IsNot Nothing Then parent.Added.AddRange(t.Added)
            Else
                For Each o In t.Added
                    o._erased = True
                    Dim owner = TryCast(o.OwnerId.Obj, BlockTableRecord)
                    If owner IsNot Nothing AndAlso TypeOf o Is Entity Then owner.RemoveEntity(DirectCast(o, Entity))
                Next
            End If
        End Sub
    End Class

    Public Class Transaction
        Inherits RXObject
        Private ReadOnly _tm As TransactionManager
        Friend ReadOnly Added As New List(Of DBObject)
        Private _done As Boolean
        Friend Sub New(tm As TransactionManager)
            _tm = tm
        End Sub
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return _tm
            End Get
        End Property
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            Return id.GetObject(mode)
        End Function
        Public Sub AddNewlyCreatedDBObject(o As DBObject, add As Boolean)
            _tm.AddNewlyCreatedDBObject(o, add)
        End Sub
        Public Sub Commit()
            If _done Then Return
            _done = True
            _tm.Finish(Me, True)
        End Sub
        Public Sub Abort()
            If _done Then Return
            _done = True
            _tm.Finish(Me, False)
        End Sub
        ''' <summary>
        ''' Holds only the objects added to the drawing while this transaction was on top (plus
        ''' those handed up by committed inner ones), not every object opened through it as in
        ''' AutoCAD.
        ''' </summary>
        Public Function GetAllObjects() As DBObjectCollection
            Dim r As New DBObjectCollection()
            r.AddRange(Added)
            Return r
        End Function
        Protected Overrides Sub OnDispose()
            Abort()
        End Sub
    End Class
    Public Class OpenCloseTransaction
        Inherits Transaction
        Friend Sub New(tm As TransactionManager)
            MyBase.New(tm)
        End Sub
    End Class

End Namespace
