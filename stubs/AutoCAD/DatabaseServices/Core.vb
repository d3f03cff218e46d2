' Stand-in for the AutoCAD .NET API: DatabaseServices core (ObjectId, Handle, DBObject, TypedValue, ResultBuffer,
' Xrecord, DBDictionary, collections). Objects live in memory in their Database; an ObjectId refers to the object itself.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    Public Structure Handle
        Private _v As Long
        Public Sub New(value As Long)
            _v = value
        End Sub
        Public ReadOnly Property Value As Long
            Get
                Return _v
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _v.ToString("X")
        End Function
        Public Shared Operator =(a As Handle, b As Handle) As Boolean
            Return a._v = b._v
        End Operator
        Public Shared Operator <>(a As Handle, b As Handle) As Boolean
            Return a._v <> b._v
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Handle AndAlso DirectCast(o, Handle)._v = _v
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _v.GetHashCode()
        End Function
    End Structure

    Public Structure ObjectId
        Implements IComparable(Of ObjectId)
        Friend ReadOnly Obj As DBObject
        Friend Sub New(o As DBObject)
            Obj = o
        End Sub
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId(Nothing)
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Obj Is Nothing
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Obj IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Obj IsNot Nothing AndAlso Obj.IsErased
            End Get
        End Property
        ''' <summary>
        ''' This stub reports only the object's own erased flag. AutoCAD also counts an object as
        ''' effectively erased when an owner up its ownership chain is erased.
        ''' </summary>
        Public ReadOnly Property IsEffectivelyErased As Boolean
            Get
                Return IsErased
            End Get
        End Property
        Public ReadOnly Property IsResident As Boolean
            Get
                Return Obj IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsWellBehaved As Boolean
            Get
                Return Obj IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                If Obj Is Nothing Then Return New Handle(0)
                Return Obj.Handle
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                If Obj Is Nothing Then Return Nothing
                Return Obj.Database
            End Get
        End Property
        ''' <summary>
        ''' This stub always gives the same database as Database. AutoCAD can give a different,
        ''' originating database for ids of objects brought in from an xref.
        ''' </summary>
        Public ReadOnly Property OriginalDatabase As Database
            Get
                Return Database
            End Get
        End Property
        Public ReadOnly Property ObjectClass As RXClass
            Get
                If Obj Is Nothing Then Return Nothing
                Return RXClass.GetClass(Obj.GetType())
            End Get
        End Property
        Public ReadOnly Property OldId As Long
            Get
                Return Handle.Value
            End Get
        End Property
        ''' <summary>
        ''' This stub wraps the handle value as a pointer. AutoCAD returns the address of the native
        ''' object id instead.
        ''' </summary>
        Public ReadOnly Property OldIdPtr As IntPtr
            Get
                Return New IntPtr(Handle.Value)
            End Get
        End Property
        ''' <summary>
        ''' Unlike AutoCAD, which needs an active top transaction and throws eNoActiveTransactions
        ''' without one, this stub hands back the in-memory object directly and ignores the open
        ''' mode. It also returns erased objects, where AutoCAD throws eWasErased unless openErased
        ''' is true.
        ''' </summary>
        Public Function GetObject(mode As OpenMode) As DBObject
            If Obj Is Nothing Then Throw New Runtime.Exception(ErrorStatus.NullObjectId)
            Return Obj
        End Function
        Public Function GetObject(mode As OpenMode, openErased As Boolean) As DBObject
            Return GetObject(mode)
        End Function
        Public Function GetObject(mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            Return GetObject(mode)
        End Function
        Public Function [Open](mode As OpenMode) As DBObject
            Return GetObject(mode)
        End Function
        Public Overrides Function ToString() As String
            Return "(" & Handle.Value.ToString() & ")"
        End Function
        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.Obj Is b.Obj
        End Operator
        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return a.Obj IsNot b.Obj
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is ObjectId AndAlso DirectCast(o, ObjectId).Obj Is Obj
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return If(Obj Is Nothing, 0, Obj.GetHashCode())
        End Function
        Public Function CompareTo(other As ObjectId) As Integer Implements IComparable(Of ObjectId).CompareTo
            Return Handle.Value.CompareTo(other.Handle.Value)
        End Function
    End Structure

    Public Class ObjectIdCollection
        Inherits System.Collections.ObjectModel.Collection(Of ObjectId)
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(ids As IEnumerable(Of ObjectId))
            For Each i In ids
                Add(i)
            Next
        End Sub
        Public Sub AddRange(ids As IEnumerable(Of ObjectId))
            For Each i In ids
                Add(i)
            Next
        End Sub
        Public Sub CopyTo(arr As ObjectId(), index As Integer, dummy As Boolean)
            Items.CopyTo(arr, index)
        End Sub
        Public Function ToArray() As ObjectId()
            Return Items.ToArray()
        End Function
    End Class

    Public Class DBObjectCollection
        Inherits System.Collections.ObjectModel.Collection(Of DBObject)
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub AddRange(objs As IEnumerable(Of DBObject))
            For Each o In objs
                Add(o)
            Next
        End Sub
        Public Function ToArray() As DBObject()
            Return Items.ToArray()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Base of every database-resident object.</summary>
    Public Class DBObject
        Inherits Drawable
        Friend _db As Database
        Friend _handle As Long
        Friend _owner As ObjectId
        Friend _erased As Boolean
        Friend _xdata As New List(Of TypedValue)
        Friend _extDict As ObjectId
        Friend _isNew As Boolean = True

        Public ReadOnly Property ObjectId As ObjectId
            Get
                If _db Is Nothing Then Return ObjectId.Null
                Return New ObjectId(Me)
            End Get
        End Property
        Public ReadOnly Property Id As ObjectId
            Get
                Return ObjectId
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return _db
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(_handle)
            End Get
        End Property
        Public Property OwnerId As ObjectId
            Get
                Return _owner
            End Get
            Set(value As ObjectId)
                _owner = value
            End Set
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return _erased
            End Get
        End Property
        Public ReadOnly Property IsNewObject As Boolean
            Get
                Return _isNew
            End Get
        End Property
        ''' <summary>
        ''' This stub is always write-enabled, and IsReadEnabled below is always true whatever mode
        ''' the object was opened in. In AutoCAD both depend on the current open state.
        ''' </summary>
        Public ReadOnly Property IsWriteEnabled As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsReadEnabled As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsNotifyEnabled As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' This stub always reports the object as modified. In AutoCAD the flag reflects whether it
        ''' was changed while open for write.
        ''' </summary>
        Public ReadOnly Property IsModified As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsTransactionResident As Boolean
            Get
                Return _db IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsPersistent As Boolean
            Get
                Return _db IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsAProxy As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property ClassID As Guid
            Get
                Return Me.GetType().GUID
            End Get
        End Property
        Public Property MergeStyle As DuplicateRecordCloning
        Public Sub [Erase]()
            [Erase](True)
        End Sub
        Public Overridable Sub [Erase](eraseIt As Boolean)
            _erased = eraseIt
        End Sub
        ''' <summary>
        ''' UpgradeOpen, DowngradeOpen, Close, Cancel and the notify switches below have empty
        ''' bodies in this stub, so the open state never changes. In AutoCAD they change or end the
        ''' object's open state.
        ''' </summary>
        Public Sub UpgradeOpen()
        End Sub
        Public Sub DowngradeOpen()
        End Sub
        Public Sub UpgradeFromNotify()
        End Sub
        Public Sub DowngradeToNotify(wasWritable As Boolean)
        End Sub
        Public Sub Close()
        End Sub
        Public Sub Cancel()
        End Sub
        Public Sub SwapIdWith(otherId As ObjectId, swapXdata As Boolean, swapExtDict As Boolean)
        End Sub
        Public Sub RecordGraphicsModified(setModified As Boolean)
        End Sub
        Public Sub DisableUndoRecording(disable As Boolean)
        End Sub
        ''' <summary>
        ''' These asserts do nothing in this stub. AutoCAD throws eNotOpenForWrite or
        ''' eNotOpenForRead when the object is not open in that mode.
        ''' </summary>
        Public Sub AssertWriteEnabled()
        End Sub
        Public Sub AssertReadEnabled()
        End Sub

        ''' <summary>Extended data: groups of (1001, appname) followed by the app's values.</summary>
        Public Property XData As ResultBuffer
            Get
                If _xdata.Count = 0 Then Return Nothing
                Return New ResultBuffer(_xdata.ToArray())
            End Get
            Set(value As ResultBuffer)
                ' This stub accepts any application name in the 1001 entries. AutoCAD throws
                ' eRegappIdNotFound when the name is not in the drawing's RegAppTable.
                If value Is Nothing Then Return
                ' each application named in the value replaces its own group; a group with only the name is removed
                Dim groups = SplitXData(value.AsArray().ToList())
                Dim current = SplitXData(_xdata)
                For Each g In groups
                    current.RemoveAll(Function(c) String.Equals(CStr(c(0).Value), CStr(g(0).Value), StringComparison.OrdinalIgnoreCase))
                    If g.Count > 1 Then current.Add(g)
                Next
                _xdata = current.SelectMany(Function(c) c).ToList()
            End Set
        End Property
        Private Shared Function SplitXData(values As List(Of TypedValue)) As List(Of List(Of TypedValue))
            Dim r As New List(Of List(Of TypedValue))
            For Each v In values
                If v.TypeCode = DxfCode.ExtendedDataRegAppName Then
                    r.Add(New List(Of TypedValue) From {v})
                ElseIf r.Count > 0 Then
                    r(r.Count - 1).Add(v)
                End If
            Next
            Return r
        End Function
        Public Function GetXDataForApplication(regAppName As String) As ResultBuffer
            For Each g In SplitXData(_xdata)
                If String.Equals(CStr(g(0).Value), regAppName, StringComparison.OrdinalIgnoreCase) Then Return New ResultBuffer(g.ToArray())
            Next
            Return Nothing
        End Function

        Public ReadOnly Property ExtensionDictionary As ObjectId
            Get
                Return _extDict
            End Get
        End Property
        Public Sub CreateExtensionDictionary()
            If Not _extDict.IsNull Then Return
            Dim d As New DBDictionary()
            d._owner = ObjectId
            If _db IsNot Nothing Then _db.AddObject(d)
            _extDict = New ObjectId(d)
        End Sub
        Public Sub ReleaseExtensionDictionary()
            ' This stub clears the id whatever the dictionary holds and leaves the dictionary
            ' object in place. AutoCAD releases only an empty extension dictionary, erasing it,
            ' and leaves a non-empty one attached.
            _extDict = ObjectId.Null
        End Sub

        ''' <summary>A copy not in any database (deep enough for geometry).</summary>
        Public Overrides Function Clone() As Object
            Dim c = DirectCast(MemberwiseClone(), DBObject)
            c._db = Nothing : c._handle = 0 : c._owner = ObjectId.Null : c._erased = False : c._isNew = True
            c._xdata = New List(Of TypedValue)(_xdata)
            c._extDict = ObjectId.Null
            c.CopyStateFrom(Me)
            Return c
        End Function
        ''' <summary>Subclasses copy their mutable lists here after MemberwiseClone.</summary>
        Protected Friend Overridable Sub CopyStateFrom(src As DBObject)
        End Sub
        Public Function DeepClone(owner As DBObject, idMap As IdMapping, isPrimary As Boolean) As DBObject
            Dim c = DirectCast(Clone(), DBObject)
            Dim db = If(owner IsNot Nothing, owner.Database, _db)
            If db IsNot Nothing Then db.AddObject(c)
            If owner IsNot Nothing Then c._owner = owner.ObjectId
            If idMap IsNot Nothing Then idMap.Add(New IdPair(ObjectId, c.ObjectId, True, False, isPrimary))
            Return c
        End Function
        Public Function WblockClone(owner As RXObject, idMap As IdMapping, isPrimary As Boolean) As DBObject
            Return DeepClone(TryCast(owner, DBObject), idMap, isPrimary)
        End Function

        Public Event Modified As EventHandler
        Public Event [Erased] As ObjectErasedEventHandler
        Public Event Copied As ObjectEventHandler
        Public Event Cancelled As EventHandler
        Public Event ObjectClosed As ObjectClosedEventHandler
        Public Event Goodbye As EventHandler
        Public Event OpenedForModify As EventHandler
        Public Event Reappended As EventHandler
        Public Event Unappended As EventHandler
        Public Event ModifyUndone As EventHandler
        Public Event ModifiedXData As EventHandler
        Public Event SubObjectModified As ObjectEventHandler
        Public Sub AddPersistentReactor(id As ObjectId)
        End Sub
        Public Sub RemovePersistentReactor(id As ObjectId)
        End Sub
        Public Sub AddContext(ctx As Object)
        End Sub
        Public Property Annotative As AnnotativeStates
        ''' <summary>
        ''' This stub always answers false. AutoCAD reports whether the object actually holds
        ''' fields.
        ''' </summary>
        Public Function HasFields() As Boolean
            Return False
        End Function
    End Class

    Public Enum AnnotativeStates
        [False] = 0
        [True] = 1
        NotApplicable = 2
    End Enum

    Public Delegate Sub ObjectEventHandler(sender As Object, e As ObjectEventArgs)
    Public Delegate Sub ObjectErasedEventHandler(sender As Object, e As ObjectErasedEventArgs)
    Public Delegate Sub ObjectClosedEventHandler(sender As Object, e As ObjectClosedEventArgs)
    Public Class ObjectEventArgs
        Inherits EventArgs
        Public Sub New(o As DBObject)
            DBObject = o
        End Sub
        Public ReadOnly Property DBObject As DBObject
    End Class
    Public Class ObjectErasedEventArgs
        Inherits EventArgs
        Public Sub New(o As DBObject, erased As Boolean)
            DBObject = o : Me.Erased = erased
        End Sub
        Public ReadOnly Property DBObject As DBObject
        Public ReadOnly Property Erased As Boolean
    End Class
    Public Class ObjectClosedEventArgs
        Inherits EventArgs
        Public Sub New(id As ObjectId)
            Me.Id = id
        End Sub
        Public ReadOnly Property Id As ObjectId
    End Class

    ''' <summary>Base of anything that can be drawn.</summary>
    Public Class Drawable
        Inherits RXObject
        Public Overridable ReadOnly Property IsPersistentDrawable As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overridable ReadOnly Property Bounds As Extents3d?
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Enum DxfCode
        Invalid = -9999
        XDictionary = -6
        PReactors = -5
        [Operator] = -4
        XDataStart = -3
        FirstEntityId = -2
        HeaderId = -2
        [End] = -1
        Start = 0
        Text = 1
        XRefPath = 1
        ShapeName = 2
        BlockName = 2
        AttributeTag = 2
        SymbolTableName = 2
        MlineStyleName = 2
        SymbolTableRecordName = 2
        AttributePrompt = 3
        DimStyleName = 3
        LinetypeProse = 3
        TextFontFile = 3
        Description = 3
        DimPostString = 3
        TextBigFontFile = 4
        DimensionAlternativePrefixSuffix = 4
        CLShapeName = 4
        SymbolTableRecordComments = 4
        Handle = 5
        DimensionBlock = 5
        LinetypeName = 6
        DimBlk1 = 6
        TextStyleName = 7
        DimBlk2 = 7
        LayerName = 8
        CLShapeText = 9
        XCoordinate = 10
        YCoordinate = 20
        ZCoordinate = 30
        Elevation = 38
        Thickness = 39
        Real = 40
        TxtSize = 40
        ViewportHeight = 40
        TxtStyleXScale = 41
        ViewWidth = 41
        ViewportAspect = 41
        TxtStylePSize = 42
        ViewLensLength = 42
        ViewFrontClip = 43
        ViewBackClip = 44
        ShapeXOffset = 44
        ShapeYOffset = 45
        ViewHeight = 45
        ShapeScale = 46
        PixelScale = 47
        LinetypeScale = 48
        DashLength = 49
        MlineOffset = 49
        LinetypeElement = 49
        Angle = 50
        ViewportSnapAngle = 50
        ViewportTwist = 51
        Visibility = 60
        LayerLinetype = 61
        Color = 62
        HasSubentities = 66
        ViewportVisibility = 67
        ViewportActive = 68
        ViewportNumber = 69
        Int16 = 70
        ViewMode = 71
        CircleSides = 72
        ViewportZoom = 73
        ViewportIcon = 74
        ViewportSnap = 75
        ViewportGrid = 76
        ViewportSnapStyle = 77
        ViewportSnapPair = 78
        RegAppFlags = 71
        TxtStyleFlags = 71
        LinetypeAlign = 72
        LinetypePdc = 73
        Int32 = 90
        VertexIdentifier = 91
        Subclass = 100
        EmbeddedObjectStart = 101
        ControlString = 102
        DimVarHandle = 105
        UcsOrg = 110
        UcsOrientationX = 111
        UcsOrientationY = 112
        XReal = 140
        ViewBrightness = 141
        ViewContrast = 142
        Int64 = 160
        XInt16 = 170
        NormalX = 210
        NormalY = 220
        NormalZ = 230
        XXInt16 = 270
        Int8 = 280
        RenderMode = 281
        Bool = 290
        XTextString = 300
        BinaryChunk = 310
        ArbitraryHandle = 320
        SoftPointerId = 330
        HardPointerId = 340
        SoftOwnershipId = 350
        HardOwnershipId = 360
        LineWeight = 370
        PlotStyleNameType = 380
        PlotStyleNameId = 390
        ExtendedInt16 = 400
        LayoutName = 410
        ColorRgb = 420
        ColorName = 430
        Alpha = 440
        GradientObjType = 450
        GradientPatType = 451
        GradientTintType = 452
        GradientColCount = 453
        GradientAngle = 460
        GradientShift = 461
        GradientTintVal = 462
        GradientColVal = 463
        GradientName = 470
        Comment = 999
        ExtendedDataAsciiString = 1000
        ExtendedDataRegAppName = 1001
        ExtendedDataControlString = 1002
        ExtendedDataLayerName = 1003
        ExtendedDataBinaryChunk = 1004
        ExtendedDataHandle = 1005
        ExtendedDataXCoordinate = 1010
        ExtendedDataWorldXCoordinate = 1011
        ExtendedDataWorldXDisp = 1012
        ExtendedDataWorldXDir = 1013
        ExtendedDataYCoordinate = 1020
        ExtendedDataWorldYCoordinate = 1021
        ExtendedDataWorldYDisp = 1022
        ExtendedDataWorldYDir = 1023
        ExtendedDataZCoordinate = 1030
        ExtendedDataWorldZCoordinate = 1031
        ExtendedDataWorldZDisp = 1032
        ExtendedDataWorldZDir = 1033
        ExtendedDataReal = 1040
        ExtendedDataDist = 1041
        ExtendedDataScale = 1042
        ExtendedDataInteger16 = 1070
        ExtendedDataInteger32 = 1071
    End Enum

    Public Structure TypedValue
        Public Sub New(typeCode As Integer)
            Me.TypeCode = CShort(typeCode)
        End Sub
        Public Sub New(typeCode As Integer, value As Object)
            Me.TypeCode = CShort(typeCode) : Me.Value = value
        End Sub
        Public ReadOnly Property TypeCode As Short
        Public ReadOnly Property Value As Object
        Public Overrides Function ToString() As String
            Return "(" & TypeCode & "," & If(Value Is Nothing, "", Value.ToString()) & ")"
        End Function
        Public Shared Operator =(a As TypedValue, b As TypedValue) As Boolean
            Return a.TypeCode = b.TypeCode AndAlso Object.Equals(a.Value, b.Value)
        End Operator
        Public Shared Operator <>(a As TypedValue, b As TypedValue) As Boolean
            Return Not a = b
        End Operator
    End Structure

    Public Class ResultBuffer
        Inherits RXObject
        Implements IEnumerable
        Private ReadOnly _values As New List(Of TypedValue)
        Public Sub New()
        End Sub
        Public Sub New(ParamArray values As TypedValue())
            _values.AddRange(values)
        End Sub
        Public Sub Add(v As TypedValue)
            _values.Add(v)
        End Sub
        Public Sub Add(o As Object)
            _values.Add(DirectCast(o, TypedValue))
        End Sub
        Public Function AsArray() As TypedValue()
            Return _values.ToArray()
        End Function
        Public Function GetEnumerator() As ResultBufferEnumerator
            Return New ResultBufferEnumerator(_values)
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Public Overrides Function ToString() As String
            Return "(" & String.Join(",", _values.Select(Function(v) v.ToString())) & ")"
        End Function
        Public Shared Operator =(a As ResultBuffer, b As ResultBuffer) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a._values.SequenceEqual(b._values)
        End Operator
        Public Shared Operator <>(a As ResultBuffer, b As ResultBuffer) As Boolean
            Return Not a = b
        End Operator
    End Class

    Public Class ResultBufferEnumerator
        Implements IEnumerator(Of TypedValue)
        Private ReadOnly _v As List(Of TypedValue)
        Private _i As Integer = -1
        Friend Sub New(v As List(Of TypedValue))
            _v = v
        End Sub
        Public ReadOnly Property Current As TypedValue Implements IEnumerator(Of TypedValue).Current
            Get
                Return _v(_i)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _i += 1
            Return _i < _v.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _i = -1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Xrecord
        Inherits DBObject
        Public Property Data As ResultBuffer
        Public Property XlateReferences As Boolean
        Public Property MergeStyle2 As DuplicateRecordCloning
    End Class

    Public Structure DBDictionaryEntry
        Public Sub New(key As String, value As ObjectId)
            Me.Key = key : Me.Value = value
        End Sub
        Public ReadOnly Property Key As String
        Public ReadOnly Property Value As ObjectId
        Public ReadOnly Property m_key As String
            Get
                Return Key
            End Get
        End Property
        Public ReadOnly Property m_value As ObjectId
            Get
                Return Value
            End Get
        End Property
    End Structure

    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable(Of DBDictionaryEntry)
        Friend ReadOnly Entries As New List(Of DBDictionaryEntry)
        Public Function SetAt(key As String, value As DBObject) As ObjectId
            If value.Database Is Nothing AndAlso _db IsNot Nothing Then _db.AddObject(value)
            value._owner = ObjectId
            ' a material filed with no name of its own is known by its key, as in the drawing's material list
            If TypeOf value Is Material AndAlso DirectCast(value, Material).Name = "" Then DirectCast(value, Material).Name = key
            Remove(key)
            Entries.Add(New DBDictionaryEntry(key, value.ObjectId))
            Return value.ObjectId
        End Function
        Public Function GetAt(key As String) As ObjectId
            For Each e In Entries
                If String.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase) AndAlso Not e.Value.IsErased Then Return e.Value
            Next
            Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Return GetAt(key)
            End Get
        End Property
        Public Function Contains(key As String) As Boolean
            Return Entries.Any(Function(e) String.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase) AndAlso Not e.Value.IsErased)
        End Function
        Public Function Contains(id As ObjectId) As Boolean
            Return Entries.Any(Function(e) e.Value = id)
        End Function
        Public Function Remove(key As String) As ObjectId
            Dim r = ObjectId.Null
            For i = Entries.Count - 1 To 0 Step -1
                If String.Equals(Entries(i).Key, key, StringComparison.OrdinalIgnoreCase) Then r = Entries(i).Value : Entries.RemoveAt(i)
            Next
            Return r
        End Function
        Public Sub Remove(id As ObjectId)
            Entries.RemoveAll(Function(e) e.Value = id)
        End Sub
        Public Function SetName(oldName As String, newName As String) As Boolean
            For i = 0 To Entries.Count - 1
                If String.Equals(Entries(i).Key, oldName, StringComparison.OrdinalIgnoreCase) Then Entries(i) = New DBDictionaryEntry(newName, Entries(i).Value) : Return True
            Next
            Return False
        End Function
        Public Function NameAt(id As ObjectId) As String
            For Each e In Entries
                If e.Value = id Then Return e.Key
            Next
            Return Nothing
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Entries.Count
            End Get
        End Property
        Public Property TreatElementsAsHard As Boolean
        Public Function GetEnumerator() As DbDictionaryEnumerator
            Return New DbDictionaryEnumerator(Entries.Where(Function(e) Not e.Value.IsErased).ToList().GetEnumerator())
        End Function
        Private Function GetEnumerator2() As IEnumerator(Of DBDictionaryEntry) Implements IEnumerable(Of DBDictionaryEntry).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            Dim f = GetType(DBDictionary).GetField("Entries", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            f.SetValue(Me, New List(Of DBDictionaryEntry)(DirectCast(src, DBDictionary).Entries))
        End Sub
    End Class

    Public Enum DuplicateRecordCloning
        NotApplicable = 0
        Ignore = 1
        Replace = 2
        XrefMangleName = 3
        MangleName = 4
        UnmangleName = 5
    End Enum

    Public Structure IdPair
        Public Sub New(key As ObjectId, value As ObjectId, isCloned As Boolean, isPrimary As Boolean, isOwnerXlated As Boolean)
            Me.Key = key : Me.Value = value : Me.IsCloned = isCloned : Me.IsPrimary = isPrimary : Me.IsOwnerXlated = isOwnerXlated
        End Sub
        Public ReadOnly Property Key As ObjectId
        Public ReadOnly Property Value As ObjectId
        Public ReadOnly Property IsCloned As Boolean
        Public ReadOnly Property IsPrimary As Boolean
        Public ReadOnly Property IsOwnerXlated As Boolean
    End Structure

    Public Class IdMapping
        Inherits RXObject
        Implements IEnumerable(Of IdPair)
        Private ReadOnly _pairs As New List(Of IdPair)
        Public Sub Add(p As IdPair)
            _pairs.Add(p)
        End Sub
        Default Public ReadOnly Property Item(key As ObjectId) As IdPair
            Get
                For Each p In _pairs
                    If p.Key = key Then Return p
                Next
                Throw New Runtime.Exception(ErrorStatus.KeyNotFound)
            End Get
        End Property
        Public Function Lookup(key As ObjectId) As IdPair
            Return Item(key)
        End Function
        Public Function Contains(key As ObjectId) As Boolean
            Return _pairs.Any(Function(p) p.Key = key)
        End Function
        Public Property DestinationDatabase As Database
        Public Property OriginalDatabase As Database
        Public Property DuplicateRecordCloning As DuplicateRecordCloning
        Public Function GetEnumerator() As IEnumerator(Of IdPair) Implements IEnumerable(Of IdPair).GetEnumerator
            Return _pairs.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public NotInheritable Class SymbolUtilityServices
        Private Sub New()
        End Sub
        Public Const BlockModelSpaceName As String = "*Model_Space"
        Public Const BlockPaperSpaceName As String = "*Paper_Space"
        Private Shared ReadOnly Bad As Char() = "<>/\"":;?*|,=`".ToCharArray()
        ''' <summary>Replaces the characters a symbol name may not hold with underscores.</summary>
        Public Shared Function RepairSymbolName(name As String, allowVerticalBar As Boolean) As String
            Dim sb As New Text.StringBuilder()
            For Each c In name
                sb.Append(If(Bad.Contains(c) AndAlso Not (allowVerticalBar AndAlso c = "|"c), "_"c, c))
            Next
            Return sb.ToString().Trim()
        End Function
        Public Shared Sub ValidateSymbolName(name As String, allowVerticalBar As Boolean)
            If String.IsNullOrEmpty(name) OrElse name.IndexOfAny(Bad.Where(Function(c) Not (allowVerticalBar AndAlso c = "|"c)).ToArray()) >= 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput, "Invalid symbol name: " & name)
        End Sub
        Public Shared Function IsBlockModelSpaceName(name As String) As Boolean
            Return String.Equals(name, BlockModelSpaceName, StringComparison.OrdinalIgnoreCase)
        End Function
        Public Shared Function IsBlockPaperSpaceName(name As String) As Boolean
            Return name.StartsWith(BlockPaperSpaceName, StringComparison.OrdinalIgnoreCase)
        End Function
        Public Shared Function GetBlockModelSpaceId(db As Database) As ObjectId
            Return DirectCast(db.BlockTableId.Obj, BlockTable)(BlockModelSpaceName)
        End Function
        Public Shared Function GetBlockPaperSpaceId(db As Database) As ObjectId
            Return DirectCast(db.BlockTableId.Obj, BlockTable)(BlockPaperSpaceName)
        End Function
        Public Shared Function GetLayerZeroId(db As Database) As ObjectId
            Return db.LayerZero
        End Function
        Public Shared Function GetLinetypeContinuousId(db As Database) As ObjectId
            Return db.ContinuousLinetype
        End Function
        Public Shared Function GetTextStyleStandardId(db As Database) As ObjectId
            Return DirectCast(db.TextStyleTableId.Obj, TextStyleTable)("Standard")
        End Function
    End Class

    Public Class DbDictionaryEnumerator
        Inherits ListEnumerator(Of DBDictionaryEntry)
        Friend Sub New(e As IEnumerator(Of DBDictionaryEntry))
            MyBase.New(e)
        End Sub
        Public ReadOnly Property Key As String
            Get
                Return Current.Key
            End Get
        End Property
        Public ReadOnly Property Value As ObjectId
            Get
                Return Current.Value
            End Get
        End Property
        Public ReadOnly Property Entry As DBDictionaryEntry
            Get
                Return Current
            End Get
        End Property
    End Class

End Namespace
