' Stand-in for the AutoCAD .NET API: EditorInput (Editor, prompt options and results, keywords, selection sets and
' filters). Prompts are written to the command line's output and answered from its input: numbers, points "x,y[,z]",
' keywords (or their capital-letter abbreviations), and for object selection ALL, L(ast), P(revious), W/C with two
' corner points, a point inside an entity's extents, or an entity handle written #hex. Enter gives None, end of input
' gives Cancel.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.EditorInput

    ''' <summary>
    ''' Each Editor prompt writes its text through CommandLine.Write and reads one token through
    ''' Ask, which turns ESC into Nothing so the Get* methods can return Cancel. The options objects
    ''' supply the message, keywords, defaults and limits, and the result types carry only a status,
    ''' the typed text and a value. KeywordCollection.Match resolves keywords; GetDouble and
    ''' GetInteger try it only when the text does not parse as a number. The selection methods find
    ''' model-space entities by handle, as the last entity, or by bounding-box tests, then filter
    ''' them with SelectionFilter.Matches and pass the ids to Result, which drops duplicates and
    ''' returns Error when nothing is left. GetSelection first uses up any set given to
    ''' SetImpliedSelection, and it stores every non-empty result as the previous set.
    ''' </summary>
    Public Enum PromptStatus
        None = 5000
        Modeless = 5027
        Other = 5028
        OK = 5100
        Keyword = -5005
        Cancel = -5002
        [Error] = -5001
    End Enum

    Public Class Keyword
        Public Sub New(globalName As String, localName As String, displayName As String)
            Me.GlobalName = globalName : Me.LocalName = localName : Me.DisplayName = displayName
        End Sub
        Public Property GlobalName As String
        Public Property LocalName As String
        Public Property DisplayName As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property IsReadOnly As Boolean
    End Class

    Public Class KeywordCollection
        Implements IEnumerable(Of Keyword)
        Private ReadOnly _k As New List(Of Keyword)
        Public Sub Add(globalName As String)
            Add(globalName, globalName, globalName)
        End Sub
        Public Sub Add(globalName As String, localName As String)
            Add(globalName, localName, localName)
        End Sub
        Public Sub Add(globalName As String, localName As String, displayName As String)
            _k.Add(New Keyword(globalName, localName, displayName))
        End Sub
        Public Sub Add(globalName As String, localName As String, displayName As String, visible As Boolean, enabled As Boolean)
            _k.Add(New Keyword(globalName, localName, displayName) With {.Visible = visible, .Enabled = enabled})
        End Sub
        Public Sub Clear()
            _k.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _k.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Keyword
            Get
                Return _k(i)
            End Get
        End Property
        Public Property [Default] As String
        Public ReadOnly Property DefaultKeyword As String
            Get
                Return [Default]
            End Get
        End Property
        Public Function GetDisplayString(showNoDefault As Boolean) As String
            Return "[" & String.Join("/", _k.Where(Function(k) k.Visible).Select(Function(k) k.DisplayName)) & "]"
        End Function
        ''' <summary>The keyword an input names: the whole local/global name or its capital-letter abbreviation.</summary>
        Friend Function Match(input As String) As Keyword
            If String.IsNullOrEmpty(input) Then Return Nothing
            Dim s = input.TrimStart("_"c)
            For Each k In _k
                If String.Equals(k.GlobalName, s, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(k.LocalName, s, StringComparison.OrdinalIgnoreCase) Then Return k
            Next
            For Each k In _k
                Dim abbr = New String(k.LocalName.Where(Function(c) Char.IsUpper(c) OrElse Char.IsDigit(c)).ToArray())
                If abbr <> "" AndAlso String.Equals(abbr, s, StringComparison.OrdinalIgnoreCase) Then Return k
            Next
            For Each k In _k
                If k.LocalName.StartsWith(s, StringComparison.OrdinalIgnoreCase) Then Return k
            Next
            Return Nothing
        End Function
        Public Function GetEnumerator() As IEnumerator(Of Keyword) Implements IEnumerable(Of Keyword).GetEnumerator
            Return _k.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class PromptOptions
        Public Sub New(message As String)
            Me.Message = message
        End Sub
        Public Property Message As String
        Public ReadOnly Property Keywords As New KeywordCollection()
        Public Property AppendKeywordsToMessage As Boolean = True
        Public Property IsReadOnly As Boolean
        ''' <summary>
        ''' Each keyword here gets its global name as its local name, and the bracketed part of the
        ''' message is simply cut off; AutoCAD instead reads the local names from that bracketed
        ''' list.
        ''' </summary>
        Public Sub SetMessageAndKeywords(messageAndKeywords As String, globalKeywords As String)
            Dim i = messageAndKeywords.IndexOf("["c)
            Message = If(i >= 0, messageAndKeywords.Substring(0, i), messageAndKeywords)
            For Each g In globalKeywords.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Keywords.Add(g)
            Next
        End Sub
        Friend Function PromptText() As String
            Dim m = If(Message, "")
            If AppendKeywordsToMessage AndAlso Keywords.Count > 0 AndAlso Not m.Contains("[") Then m = m.TrimEnd(":"c, " "c) & " " & Keywords.GetDisplayString(True) & ": "
            Return m.Replace(vbLf, "")
        End Function
    End Class
    Public Class PromptStringOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowSpaces As Boolean
        Public Property DefaultValue As String = ""
        Public Property UseDefaultValue As Boolean
    End Class
    Public Class PromptKeywordOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(messageAndKeywords As String, globalKeywords As String)
            MyBase.New(messageAndKeywords)
            SetMessageAndKeywords(messageAndKeywords, globalKeywords)
        End Sub
        Public Property AllowNone As Boolean
        Public Property AllowArbitraryInput As Boolean
    End Class
    Public Class PromptNumericalOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowNone As Boolean
        Public Property AllowZero As Boolean = True
        Public Property AllowNegative As Boolean = True
        Public Property AllowArbitraryInput As Boolean
        Public Property UseDefaultValue As Boolean
    End Class
    Public Class PromptDoubleOptions
        Inherits PromptNumericalOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property DefaultValue As Double
    End Class
    Public Class PromptIntegerOptions
        Inherits PromptNumericalOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, defaultValue As Integer, lowerLimit As Integer, upperLimit As Integer)
            MyBase.New(message)
            Me.DefaultValue = defaultValue : Me.LowerLimit = lowerLimit : Me.UpperLimit = upperLimit
        End Sub
        Public Property DefaultValue As Integer
        Public Property LowerLimit As Integer = Integer.MinValue
        Public Property UpperLimit As Integer = Integer.MaxValue
    End Class
    Public Class PromptDistanceOptions
        Inherits PromptDoubleOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property BasePoint As Point3d
        Public Property UseBasePoint As Boolean
        Public Property UseDashedLine As Boolean
        Public Property Only2d As Boolean
    End Class
    Public Class PromptAngleOptions
        Inherits PromptDoubleOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property BasePoint As Point3d
        Public Property UseBasePoint As Boolean
    End Class
    Public Class PromptPointOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(messageAndKeywords As String, globalKeywords As String)
            MyBase.New(messageAndKeywords)
            SetMessageAndKeywords(messageAndKeywords, globalKeywords)
        End Sub
        Public Property AllowNone As Boolean
        Public Property AllowArbitraryInput As Boolean
        Public Property BasePoint As Point3d
        Public Property UseBasePoint As Boolean
        Public Property UseDashedLine As Boolean
        Public Property LimitsChecked As Boolean
    End Class
    Public Class PromptCornerOptions
        Inherits PromptPointOptions
        Public Sub New(message As String, basePoint As Point3d)
            MyBase.New(message)
            Me.BasePoint = basePoint
        End Sub
    End Class
    Public Class PromptEntityOptions
        Inherits PromptOptions
        Private ReadOnly _allowed As New List(Of Tuple(Of Type, Boolean))
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Property AllowNone As Boolean
        Public Property AllowObjectOnLockedLayer As Boolean
        Public Property RejectMessage As String = ""
        Public Sub SetRejectMessage(message As String)
            RejectMessage = message
        End Sub
        Public Sub AddAllowedClass(t As Type, exactMatch As Boolean)
            _allowed.Add(Tuple.Create(t, exactMatch))
        End Sub
        Public Sub RemoveAllowedClass(t As Type)
            _allowed.RemoveAll(Function(a) a.Item1 Is t)
        End Sub
        Friend Function Allows(o As DBObject) As Boolean
            If _allowed.Count = 0 Then Return True
            Return _allowed.Any(Function(a) If(a.Item2, o.GetType() Is a.Item1, a.Item1.IsInstanceOfType(o)))
        End Function
    End Class
    Public Class PromptNestedEntityOptions
        Inherits PromptEntityOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class
    Public Class PromptSelectionOptions
        Public Property MessageForAdding As String = "Select objects: "
        Public Property MessageForRemoval As String = "Remove objects: "
        Public Property SingleOnly As Boolean
        Public Property SinglePickInSpace As Boolean
        Public Property AllowDuplicates As Boolean
        Public Property RejectObjectsOnLockedLayers As Boolean
        Public Property RejectObjectsFromNonCurrentSpace As Boolean
        Public Property RejectPaperspaceViewport As Boolean
        Public Property AllowSubSelections As Boolean
        Public Property ForceSubSelections As Boolean
        Public ReadOnly Property Keywords As New KeywordCollection()
        ''' <summary>
        ''' The keywords argument is ignored, so local names equal the global ones; AutoCAD takes
        ''' the local names from that argument.
        ''' </summary>
        Public Sub SetKeywords(keywords As String, globalKeywords As String)
            For Each g In globalKeywords.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Me.Keywords.Add(g)
            Next
        End Sub
        Public Event KeywordInput As SelectionTextInputEventHandler
        Friend Function RaiseKeyword(input As String) As Boolean
            Dim h = KeywordInputEvent
            If h Is Nothing Then Return False
            h(Me, New SelectionTextInputEventArgs(input))
            Return True
        End Function
    End Class
    Public Delegate Sub SelectionTextInputEventHandler(sender As Object, e As SelectionTextInputEventArgs)
    Public Class SelectionTextInputEventArgs
        Inherits EventArgs
        Public Sub New(input As String)
            Me.Input = input
        End Sub
        Public ReadOnly Property Input As String
        ''' <summary>
        ''' The body is empty in this stub, so ids passed from a KeywordInput handler never reach
        ''' the selection; in AutoCAD they are added to the set being built.
        ''' </summary>
        Public Sub AddObjects(ids As ObjectId())
        End Sub
    End Class

    Public Class PromptResult
        Friend Sub New(status As PromptStatus, s As String)
            Me.Status = status : StringResult = s
        End Sub
        Public ReadOnly Property Status As PromptStatus
        Public ReadOnly Property StringResult As String
        Public Overrides Function ToString() As String
            Return "(" & Status.ToString() & "," & StringResult & ")"
        End Function
    End Class
    Public Class PromptDoubleResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, s As String, v As Double)
            MyBase.New(status, s)
            Value = v
        End Sub
        Public ReadOnly Property Value As Double
    End Class
    Public Class PromptIntegerResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, s As String, v As Integer)
            MyBase.New(status, s)
            Value = v
        End Sub
        Public ReadOnly Property Value As Integer
    End Class
    Public Class PromptPointResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, s As String, v As Point3d)
            MyBase.New(status, s)
            Value = v
        End Sub
        Public ReadOnly Property Value As Point3d
    End Class
    Public Class PromptEntityResult
        Inherits PromptResult
        Friend Sub New(status As PromptStatus, s As String, id As ObjectId, pick As Point3d)
            MyBase.New(status, s)
            ObjectId = id : PickedPoint = pick
        End Sub
        Public ReadOnly Property ObjectId As ObjectId
        Public ReadOnly Property PickedPoint As Point3d
    End Class
    Public Class PromptNestedEntityResult
        Inherits PromptEntityResult
        Friend Sub New(status As PromptStatus, s As String, id As ObjectId, pick As Point3d)
            MyBase.New(status, s, id, pick)
        End Sub
        ''' <summary>
        ''' This stub always returns no containers and an identity Transform; AutoCAD returns the
        ''' block references that contain the pick and their combined transform.
        ''' </summary>
        Public Function GetContainers() As ObjectId()
            Return New ObjectId() {}
        End Function
        Public ReadOnly Property Transform As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
    End Class
    Public Class PromptSelectionResult
        Friend Sub New(status As PromptStatus, ss As SelectionSet)
            Me.Status = status : Value = ss
        End Sub
        Public ReadOnly Property Status As PromptStatus
        Public ReadOnly Property Value As SelectionSet
    End Class

    Public Enum SelectionMethod
        NonGraphical = 0
        PickPoint = 1
        Window = 2
        Crossing = 3
        Fence = 4
        SubEntity = 5
        Unavailable = 6
    End Enum

    Public Class SelectedObject
        Public Sub New(id As ObjectId, method As SelectionMethod, gsMarker As IntPtr)
            ObjectId = id : SelectionMethod = method : Me.GraphicsSystemMarker = gsMarker
        End Sub
        Public ReadOnly Property ObjectId As ObjectId
        Public ReadOnly Property SelectionMethod As SelectionMethod
        Public ReadOnly Property GraphicsSystemMarker As IntPtr
        ''' <summary>
        ''' This stub always returns an empty array; AutoCAD returns the subentities picked when
        ''' subselection is in use.
        ''' </summary>
        Public Function GetSubentities() As SelectedSubObject()
            Return New SelectedSubObject() {}
        End Function
    End Class
    Public Class SelectedSubObject
        Public ReadOnly Property FullSubentityPath As FullSubentityPath
    End Class

    Public Class SelectionSet
        Implements IEnumerable, IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Private ReadOnly _ids As List(Of ObjectId)
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            _ids = ids.ToList()
        End Sub
        Public Shared Function FromObjectIds(ids As ObjectId()) As SelectionSet
            Return New SelectionSet(ids)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _ids.Count
            End Get
        End Property
        ''' <summary>
        ''' Every item reports NonGraphical and a zero graphics marker, whatever way the id was
        ''' selected; AutoCAD reports the real selection method.
        ''' </summary>
        Default Public ReadOnly Property Item(i As Integer) As SelectedObject
            Get
                Return New SelectedObject(_ids(i), SelectionMethod.NonGraphical, IntPtr.Zero)
            End Get
        End Property
        Public Function GetObjectIds() As ObjectId()
            Return _ids.ToArray()
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _ids.Select(Function(i) New SelectedObject(i, SelectionMethod.NonGraphical, IntPtr.Zero)).GetEnumerator()
        End Function
        Public Sub CopyTo(arr As SelectedObject(), index As Integer)
            For i = 0 To _ids.Count - 1
                arr(index + i) = Item(i)
            Next
        End Sub
    End Class

    ''' <summary>Selection filter: DXF type names (wildcards, comma lists), layer names, colour, XData application,
    ''' and the -4 operators &lt;and &lt;or &lt;not.</summary>
    Public Class SelectionFilter
        Private ReadOnly _v As TypedValue()
        Public Sub New(values As TypedValue())
            _v = values
        End Sub
        Public Function GetFilter() As TypedValue()
            Return _v
        End Function
        Friend Function Matches(e As Entity) As Boolean
            Dim pos = 0
            Return EvalList(e, pos, "and", Nothing)
        End Function
        Private Function EvalList(e As Entity, ByRef pos As Integer, op As String, closer As String) As Boolean
            Dim results As New List(Of Boolean)
            While pos < _v.Length
                Dim tv = _v(pos)
                pos += 1
                If tv.TypeCode = DxfCode.Operator Then
                    Dim s = CStr(tv.Value).Trim().ToLowerInvariant()
                    If s.StartsWith("<") Then
                        Dim inner = s.Substring(1)
                        results.Add(EvalList(e, pos, inner, inner & ">"))
                        Continue While
                    ElseIf s.EndsWith(">") Then
                        Exit While
                    End If
                    Continue While
                End If
                results.Add(Test(e, tv))
            End While
            Select Case op
                Case "or" : Return results.Any(Function(r) r)
                Case "not" : Return Not results.All(Function(r) r)
                Case "xor" : Return results.Where(Function(r) r).Count() = 1
                Case Else : Return results.All(Function(r) r)
            End Select
        End Function
        Private Shared Function Wild(pattern As String, value As String) As Boolean
            For Each p In pattern.Split(","c)
                Dim rx = "^" & Text.RegularExpressions.Regex.Escape(p.Trim()).Replace("\*", ".*").Replace("\?", ".").Replace("\#", "[0-9]").Replace("@", "[A-Za-z]") & "$"
                If Text.RegularExpressions.Regex.IsMatch(value, rx, Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return True
            Next
            Return False
        End Function
        Private Shared Function Test(e As Entity, tv As TypedValue) As Boolean
            Select Case tv.TypeCode
                Case DxfCode.Start : Return Wild(CStr(tv.Value), RXClass.GetClass(e.GetType()).DxfName)
                Case DxfCode.LayerName : Return Wild(CStr(tv.Value), e.Layer)
                Case DxfCode.Color : Return e.ColorIndex = CInt(tv.Value)
                Case DxfCode.LinetypeName : Return Wild(CStr(tv.Value), e.Linetype)
                Case DxfCode.BlockName
                    Dim br = TryCast(e, BlockReference)
                    Return br IsNot Nothing AndAlso Wild(CStr(tv.Value), br.Name)
                Case DxfCode.ExtendedDataRegAppName, DxfCode.XDataStart
                    If tv.Value Is Nothing Then Return e.XData IsNot Nothing
                    Return e.GetXDataForApplication(CStr(tv.Value)) IsNot Nothing
                ' The space code, layout names and every code not listed above pass all entities
                ' here; AutoCAD tests them against the entity, so a filter on those codes selects
                ' more in this stub.
                Case 67 : Return True
                Case DxfCode.LayoutName : Return True
                Case Else : Return True
            End Select
        End Function
    End Class

    Public Class ViewTableRecordHolder
    End Class

    Public Class Editor
        Private ReadOnly _doc As Document
        Private _previous As New List(Of ObjectId)
        Private _implied As New List(Of ObjectId)
        Private _view As ViewTableRecord
        Friend Sub New(doc As Document)
            _doc = doc
        End Sub
        Public ReadOnly Property Document As Document
            Get
                Return _doc
            End Get
        End Property
        Public Property CurrentUserCoordinateSystem As Matrix3d = Matrix3d.Identity
        ''' <summary>
        ''' This stub always reports quiescent, even while a command is running; AutoCAD reports
        ''' false while a command is active.
        ''' </summary>
        Public ReadOnly Property IsQuiescent As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsQuiescentForTransparentCommand As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsDragging As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property UseCommandLineInterface As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property ActiveViewportId As ObjectId
            Get
                Return _doc.Database.CurrentViewportTableRecordId
            End Get
        End Property
        Public ReadOnly Property CurrentViewportObjectId As ObjectId
            Get
                Return ObjectId.Null
            End Get
        End Property

        Public Sub WriteMessage(message As String)
            CommandLine.Write(message)
        End Sub
        Public Sub WriteMessage(format As String, ParamArray args As Object())
            CommandLine.Write(String.Format(format, args))
        End Sub
        Public Sub PostCommandPrompt()
        End Sub
        ''' <summary>
        ''' Regen, UpdateScreen and the viewport update methods have empty bodies in this stub; in
        ''' AutoCAD they refresh the display or the viewport records.
        ''' </summary>
        Public Sub Regen()
        End Sub
        Public Sub UpdateScreen()
        End Sub
        Public Sub UpdateTiledViewportsFromDatabase()
        End Sub
        Public Sub UpdateTiledViewportsInDatabase()
        End Sub
        Public Function GetCurrentView() As ViewTableRecord
            If _view Is Nothing Then _view = New ViewTableRecord()
            Return DirectCast(_view.Clone(), ViewTableRecord)
        End Function
        Public Sub SetCurrentView(v As ViewTableRecord)
            _view = v
        End Sub
        Public Sub TurnForcedPickOn()
        End Sub
        Public Sub TurnForcedPickOff()
        End Sub
        ''' <summary>
        ''' The point's X and Y are returned unchanged and the viewport number is ignored; AutoCAD
        ''' converts the point to screen pixel coordinates for that viewport.
        ''' </summary>
        Public Function PointToScreen(p As Point3d, viewportNumber As Integer) As System.Windows.Point
            Return New System.Windows.Point(p.X, p.Y)
        End Function
        Public Sub ApplyCurDwgLayerTableChanges()
        End Sub

        ''' <summary>Runs a command now with the given inputs (Editor.Command / CommandAsync).</summary>
        Public Sub Command(ParamArray parameter As Object())
            If parameter Is Nothing OrElse parameter.Length = 0 Then Return
            Dim parts = parameter.Select(Function(p) ToInput(p)).ToList()
            ' called from another thread (a remote-control server's), the command waits its turn on the command line
            If CommandLine.LoopThread IsNot Nothing AndAlso CommandLine.LoopThread IsNot Threading.Thread.CurrentThread Then
                CommandLine.Enqueue(String.Join(vbLf, parts) & vbLf)
                Return
            End If
            CommandLine.Enqueue(String.Join(vbLf, parts) & vbLf, True)
            CommandLine.DrainQueue()
        End Sub
        ''' <summary>
        ''' The command has finished running, or has been queued from another thread, before this
        ''' returns. The returned object reports completion at once and runs any continuation on the
        ''' spot, unlike AutoCAD, where awaiting resumes after the command reaches its next prompt.
        ''' </summary>
        Public Function CommandAsync(ParamArray parameter As Object()) As CommandResult
            Command(parameter)
            Return New CommandResult()
        End Function
        Private Shared Function ToInput(p As Object) As String
            If p Is Nothing Then Return ""
            If TypeOf p Is Point3d Then
                Dim q = DirectCast(p, Point3d)
                Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", q.X, q.Y, q.Z)
            End If
            If TypeOf p Is Point2d Then
                Dim q = DirectCast(p, Point2d)
                Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1}", q.X, q.Y)
            End If
            If TypeOf p Is ObjectId Then Return "#" & DirectCast(p, ObjectId).Handle.ToString()
            If TypeOf p Is Double Then Return CDbl(p).ToString(Globalization.CultureInfo.InvariantCulture)
            Return Convert.ToString(p, Globalization.CultureInfo.InvariantCulture)
        End Function

        ' ---------------- prompts ----------------
        Private Shared Function Ask(prompt As String, allowSpaces As Boolean) As String
            CommandLine.Write(prompt)
            Dim t = CommandLine.ReadToken(allowSpaces)
            ' ESC at a prompt cancels the command
            Return If(t = ChrW(27), Nothing, t)
        End Function
        Public Function GetString(message As String) As PromptResult
            Return GetString(New PromptStringOptions(message))
        End Function
        Public Function GetString(options As PromptStringOptions) As PromptResult
            Dim s = Ask(options.PromptText(), options.AllowSpaces)
            If s Is Nothing Then Return New PromptResult(PromptStatus.Cancel, "")
            If s = "" AndAlso options.UseDefaultValue Then s = options.DefaultValue
            Return New PromptResult(PromptStatus.OK, s)
        End Function
        Public Function GetKeywords(message As String, ParamArray globalKeywords As String()) As PromptResult
            Dim o = New PromptKeywordOptions(message)
            For Each k In globalKeywords
                o.Keywords.Add(k)
            Next
            Return GetKeywords(o)
        End Function
        Public Function GetKeywords(options As PromptKeywordOptions) As PromptResult
            Do
                Dim s = Ask(options.PromptText(), False)
                If s Is Nothing Then Return New PromptResult(PromptStatus.Cancel, "")
                If s = "" Then
                    If Not String.IsNullOrEmpty(options.Keywords.Default) Then Return New PromptResult(PromptStatus.OK, options.Keywords.Default)
                    If options.AllowNone Then Return New PromptResult(PromptStatus.None, "")
                    Continue Do
                End If
                Dim k = options.Keywords.Match(s)
                If k IsNot Nothing Then Return New PromptResult(PromptStatus.OK, k.GlobalName)
                If options.AllowArbitraryInput Then Return New PromptResult(PromptStatus.OK, s)
                CommandLine.WriteLine("Invalid option keyword.")
            Loop
        End Function
        Private Shared Function KeywordOrNothing(kw As KeywordCollection, s As String) As Keyword
            Return kw.Match(s)
        End Function
        Public Function GetDouble(message As String) As PromptDoubleResult
            Return GetDouble(New PromptDoubleOptions(message))
        End Function
        Public Function GetDouble(options As PromptDoubleOptions) As PromptDoubleResult
            Do
                Dim s = Ask(options.PromptText(), False)
                If s Is Nothing Then Return New PromptDoubleResult(PromptStatus.Cancel, "", 0)
                If s = "" Then
                    If options.UseDefaultValue Then Return New PromptDoubleResult(PromptStatus.OK, "", options.DefaultValue)
                    If options.AllowNone Then Return New PromptDoubleResult(PromptStatus.None, "", 0)
                    Continue Do
                End If
                Dim k = KeywordOrNothing(options.Keywords, s)
                If k IsNot Nothing AndAlso Not IsNumber(s) Then Return New PromptDoubleResult(PromptStatus.Keyword, k.GlobalName, 0)
                Dim d As Double
                If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
                    If (d = 0 AndAlso Not options.AllowZero) OrElse (d < 0 AndAlso Not options.AllowNegative) Then
                        CommandLine.WriteLine("Value must be positive and nonzero.") : Continue Do
                    End If
                    Return New PromptDoubleResult(PromptStatus.OK, s, d)
                End If
                If options.AllowArbitraryInput Then Return New PromptDoubleResult(PromptStatus.Keyword, s, 0)
                CommandLine.WriteLine("Requires numeric value.")
            Loop
        End Function
        Private Shared Function IsNumber(s As String) As Boolean
            Dim d As Double
            Return Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
        End Function
        Public Function GetDistance(message As String) As PromptDoubleResult
            Return GetDouble(New PromptDistanceOptions(message))
        End Function
        Public Function GetDistance(options As PromptDistanceOptions) As PromptDoubleResult
            Return GetDouble(options)
        End Function
        Public Function GetAngle(message As String) As PromptDoubleResult
            Dim r = GetDouble(New PromptAngleOptions(message))
            Return New PromptDoubleResult(r.Status, r.StringResult, r.Value * Math.PI / 180)
        End Function
        Public Function GetAngle(options As PromptAngleOptions) As PromptDoubleResult
            Dim r = GetDouble(options)
            Return New PromptDoubleResult(r.Status, r.StringResult, r.Value * Math.PI / 180)
        End Function
        Public Function GetInteger(message As String) As PromptIntegerResult
            Return GetInteger(New PromptIntegerOptions(message))
        End Function
        Public Function GetInteger(options As PromptIntegerOptions) As PromptIntegerResult
            Do
                Dim s = Ask(options.PromptText(), False)
                If s Is Nothing Then Return New PromptIntegerResult(PromptStatus.Cancel, "", 0)
                If s = "" Then
                    If options.UseDefaultValue Then Return New PromptIntegerResult(PromptStatus.OK, "", options.DefaultValue)
                    If options.AllowNone Then Return New PromptIntegerResult(PromptStatus.None, "", 0)
                    Continue Do
                End If
                Dim k = KeywordOrNothing(options.Keywords, s)
                If k IsNot Nothing AndAlso Not IsNumber(s) Then Return New PromptIntegerResult(PromptStatus.Keyword, k.GlobalName, 0)
                Dim v As Integer
                ' AllowZero, AllowNegative and AllowArbitraryInput are not checked here, so only
                ' LowerLimit and UpperLimit reject a number; AutoCAD also enforces those flags for
                ' integers.
                If Integer.TryParse(s, v) Then
                    If v < options.LowerLimit OrElse v > options.UpperLimit Then CommandLine.WriteLine("Value out of range.") : Continue Do
                    Return New PromptIntegerResult(PromptStatus.OK, s, v)
                End If
                CommandLine.WriteLine("Requires an integer value.")
            Loop
        End Function
        Friend Shared Function ParsePoint(s As String, ByRef p As Point3d) As Boolean
            Dim parts = s.Split(","c)
            If parts.Length < 2 OrElse parts.Length > 3 Then Return False
            Dim v(2) As Double
            For i = 0 To parts.Length - 1
                If Not Double.TryParse(parts(i), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v(i)) Then Return False
            Next
            p = New Point3d(v(0), v(1), v(2))
            Return True
        End Function
        Public Function GetPoint(message As String) As PromptPointResult
            Return GetPoint(New PromptPointOptions(message))
        End Function
        Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
            Do
                Dim s = Ask(options.PromptText(), False)
                If s Is Nothing Then Return New PromptPointResult(PromptStatus.Cancel, "", Point3d.Origin)
                If s = "" Then
                    If options.AllowNone Then Return New PromptPointResult(PromptStatus.None, "", Point3d.Origin)
                    Continue Do
                End If
                Dim p As Point3d
                If ParsePoint(s, p) Then
                    If s.StartsWith("@") AndAlso options.UseBasePoint Then p = options.BasePoint + p.GetAsVector()
                    Application.SetSystemVariable("LASTPOINT", p)
                    Return New PromptPointResult(PromptStatus.OK, s, p)
                End If
                If s.StartsWith("@") AndAlso ParsePoint(s.Substring(1), p) Then
                    Dim b = If(options.UseBasePoint, options.BasePoint, DirectCast(Application.GetSystemVariable("LASTPOINT"), Point3d))
                    Return New PromptPointResult(PromptStatus.OK, s, b + p.GetAsVector())
                End If
                Dim k = KeywordOrNothing(options.Keywords, s)
                If k IsNot Nothing Then Return New PromptPointResult(PromptStatus.Keyword, k.GlobalName, Point3d.Origin)
                If options.AllowArbitraryInput Then Return New PromptPointResult(PromptStatus.Keyword, s, Point3d.Origin)
                CommandLine.WriteLine("Invalid point.")
            Loop
        End Function
        Public Function GetCorner(message As String, basePoint As Point3d) As PromptPointResult
            Return GetPoint(New PromptPointOptions(message) With {.BasePoint = basePoint, .UseBasePoint = True})
        End Function
        Public Function GetCorner(options As PromptCornerOptions) As PromptPointResult
            Return GetPoint(options)
        End Function

        ' ---------------- selection ----------------
        Private Function ModelSpaceEntities() As List(Of Entity)
            Dim db = _doc.Database
            Dim ms = DirectCast(DirectCast(db.BlockTableId.Obj, BlockTable)(BlockTableRecord.ModelSpace).Obj, BlockTableRecord)
            Return ms.Cast(Of ObjectId)().Select(Function(i) DirectCast(i.Obj, Entity)).Where(Function(e) e IsNot Nothing AndAlso Not e.IsErased).ToList()
        End Function
        Private Function LastEntity() As Entity
            Return ModelSpaceEntities().LastOrDefault()
        End Function
        Private Function ByHandle(s As String) As Entity
            Dim h As Long
            If Not Long.TryParse(s.TrimStart("#"c), Globalization.NumberStyles.HexNumber, Nothing, h) Then Return Nothing
            Dim id As ObjectId
            If _doc.Database.TryGetObjectId(New Handle(h), id) Then Return TryCast(id.Obj, Entity)
            Return Nothing
        End Function
        Private Function AtPoint(p As Point3d) As Entity
            Dim hits = ModelSpaceEntities().Where(Function(e)
                                                      Dim b = e.Bounds
                                                      Return b.HasValue AndAlso p.X >= b.Value.MinPoint.X - 0.000001 AndAlso p.X <= b.Value.MaxPoint.X + 0.000001 AndAlso
                                                             p.Y >= b.Value.MinPoint.Y - 0.000001 AndAlso p.Y <= b.Value.MaxPoint.Y + 0.000001
                                                  End Function).ToList()
            Return hits.OrderBy(Function(e)
                                    Dim b = e.Bounds.Value
                                    Return (b.MaxPoint.X - b.MinPoint.X) * (b.MaxPoint.Y - b.MinPoint.Y)
                                End Function).FirstOrDefault()
        End Function
        Private Function InWindow(a As Point3d, b As Point3d, crossing As Boolean) As List(Of Entity)
            Dim x0 = Math.Min(a.X, b.X), x1 = Math.Max(a.X, b.X), y0 = Math.Min(a.Y, b.Y), y1 = Math.Max(a.Y, b.Y)
            Return ModelSpaceEntities().Where(Function(e)
                                                  Dim bb = e.Bounds
                                                  If Not bb.HasValue Then Return False
                                                  Dim mn = bb.Value.MinPoint, mx = bb.Value.MaxPoint
                                                  If crossing Then Return Not (mx.X < x0 OrElse mn.X > x1 OrElse mx.Y < y0 OrElse mn.Y > y1)
                                                  Return mn.X >= x0 AndAlso mx.X <= x1 AndAlso mn.Y >= y0 AndAlso mx.Y <= y1
                                              End Function).ToList()
        End Function
        Public Function GetEntity(message As String) As PromptEntityResult
            Return GetEntity(New PromptEntityOptions(message))
        End Function
        Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
            Do
                Dim s = Ask(options.PromptText(), False)
                If s Is Nothing Then Return New PromptEntityResult(PromptStatus.Cancel, "", ObjectId.Null, Point3d.Origin)
                If s = "" Then
                    If options.AllowNone Then Return New PromptEntityResult(PromptStatus.None, "", ObjectId.Null, Point3d.Origin)
                    Return New PromptEntityResult(PromptStatus.Error, "", ObjectId.Null, Point3d.Origin)
                End If
                Dim k = KeywordOrNothing(options.Keywords, s)
                If k IsNot Nothing Then Return New PromptEntityResult(PromptStatus.Keyword, k.GlobalName, ObjectId.Null, Point3d.Origin)
                Dim e As Entity = Nothing
                Dim p As Point3d
                If s.StartsWith("#") Then
                    e = ByHandle(s)
                ElseIf s.Equals("L", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("LAST", StringComparison.OrdinalIgnoreCase) Then
                    e = LastEntity()
                ElseIf ParsePoint(s, p) Then
                    e = AtPoint(p)
                End If
                If e Is Nothing Then CommandLine.WriteLine("*Invalid selection*") : Continue Do
                If Not options.Allows(e) Then CommandLine.WriteLine(options.RejectMessage) : Continue Do
                Dim pick = If(ParsePoint(s, p), p, e.Bounds.GetValueOrDefault().MinPoint)
                Return New PromptEntityResult(PromptStatus.OK, s, e.ObjectId, pick)
            Loop
        End Function
        Public Function GetNestedEntity(message As String) As PromptNestedEntityResult
            Dim r = GetEntity(message)
            Return New PromptNestedEntityResult(r.Status, r.StringResult, r.ObjectId, r.PickedPoint)
        End Function
        Public Function GetNestedEntity(options As PromptNestedEntityOptions) As PromptNestedEntityResult
            Dim r = GetEntity(options)
            Return New PromptNestedEntityResult(r.Status, r.StringResult, r.ObjectId, r.PickedPoint)
        End Function
        Private Function Result(ids As IEnumerable(Of ObjectId)) As PromptSelectionResult
            Dim l = ids.Distinct().ToList()
            If l.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
            Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(l))
        End Function
        Public Function GetSelection() As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), Nothing)
        End Function
        Public Function GetSelection(filter As SelectionFilter) As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), filter)
        End Function
        Public Function GetSelection(options As PromptSelectionOptions) As PromptSelectionResult
            Return GetSelection(options, Nothing)
        End Function
        Public Function GetSelection(options As PromptSelectionOptions, filter As SelectionFilter) As PromptSelectionResult
            If _implied.Count > 0 Then
                Dim imp = _implied.Where(Function(i) filter Is Nothing OrElse filter.Matches(DirectCast(i.Obj, Entity))).ToList()
                _implied.Clear()
                If imp.Count > 0 Then _previous = imp : Return Result(imp)
            End If
            Dim chosen As New List(Of ObjectId)
            Do
                Dim s = Ask(options.MessageForAdding, False)
                If s Is Nothing Then
                    If chosen.Count > 0 Then Exit Do
                    Return New PromptSelectionResult(PromptStatus.Cancel, Nothing)
                End If
                If s = "" Then Exit Do
                Dim found As New List(Of Entity)
                Dim p As Point3d, q As Point3d
                Select Case s.ToUpperInvariant()
                    Case "ALL" : found = ModelSpaceEntities()
                    Case "L", "LAST"
                        Dim e = LastEntity()
                        If e IsNot Nothing Then found.Add(e)
                    Case "P", "PREVIOUS" : found = _previous.Select(Function(i) TryCast(i.Obj, Entity)).Where(Function(e) e IsNot Nothing AndAlso Not e.IsErased).ToList()
                    Case "W", "C", "WINDOW", "CROSSING"
                        Dim a = Ask("Specify first corner: ", False), b = Ask("Specify opposite corner: ", False)
                        If a IsNot Nothing AndAlso b IsNot Nothing AndAlso ParsePoint(a, p) AndAlso ParsePoint(b, q) Then found = InWindow(p, q, s.ToUpperInvariant().StartsWith("C"))
                    Case Else
                        If s.StartsWith("#") Then
                            Dim e = ByHandle(s)
                            If e IsNot Nothing Then found.Add(e)
                        ElseIf ParsePoint(s, p) Then
                            Dim e = AtPoint(p)
                            If e IsNot Nothing Then found.Add(e)
                        ElseIf options.Keywords.Match(s) IsNot Nothing Then
                            options.RaiseKeyword(options.Keywords.Match(s).GlobalName)
                            Continue Do
                        Else
                            CommandLine.WriteLine("*Invalid selection*")
                            Continue Do
                        End If
                End Select
                Dim before = chosen.Count
                For Each e In found
                    If filter IsNot Nothing AndAlso Not filter.Matches(e) Then Continue For
                    If Not chosen.Contains(e.ObjectId) Then chosen.Add(e.ObjectId)
                Next
                CommandLine.WriteLine(found.Count & " found" & If(chosen.Count - before < found.Count, ", " & (found.Count - (chosen.Count - before)) & " filtered out", ""))
                If options.SingleOnly AndAlso chosen.Count > 0 Then Exit Do
            Loop
            If chosen.Count > 0 Then _previous = chosen
            Return Result(chosen)
        End Function
        Public Function SelectAll() As PromptSelectionResult
            Return SelectAll(Nothing)
        End Function
        Public Function SelectAll(filter As SelectionFilter) As PromptSelectionResult
            Return Result(ModelSpaceEntities().Where(Function(e) filter Is Nothing OrElse filter.Matches(e)).Select(Function(e) e.ObjectId))
        End Function
        Public Function SelectImplied() As PromptSelectionResult
            Return Result(_implied.ToList())
        End Function
        Public Sub SetImpliedSelection(ids As ObjectId())
            _implied = If(ids Is Nothing, New List(Of ObjectId), ids.ToList())
        End Sub
        Public Sub SetImpliedSelection(ss As SelectionSet)
            SetImpliedSelection(If(ss Is Nothing, Nothing, ss.GetObjectIds()))
        End Sub
        Public Function SelectPrevious() As PromptSelectionResult
            Return Result(_previous)
        End Function
        Public Function SelectLast() As PromptSelectionResult
            Dim e = LastEntity()
            Return Result(If(e Is Nothing, New ObjectId() {}, {e.ObjectId}))
        End Function
        Public Function SelectWindow(p1 As Point3d, p2 As Point3d) As PromptSelectionResult
            Return SelectWindow(p1, p2, Nothing)
        End Function
        Public Function SelectWindow(p1 As Point3d, p2 As Point3d, filter As SelectionFilter) As PromptSelectionResult
            Return Result(InWindow(p1, p2, False).Where(Function(e) filter Is Nothing OrElse filter.Matches(e)).Select(Function(e) e.ObjectId))
        End Function
        Public Function SelectCrossingWindow(p1 As Point3d, p2 As Point3d) As PromptSelectionResult
            Return SelectCrossingWindow(p1, p2, Nothing)
        End Function
        Public Function SelectCrossingWindow(p1 As Point3d, p2 As Point3d, filter As SelectionFilter) As PromptSelectionResult
            Return Result(InWindow(p1, p2, True).Where(Function(e) filter Is Nothing OrElse filter.Matches(e)).Select(Function(e) e.ObjectId))
        End Function
        ''' <summary>
        ''' Only the bounding box of the polygon points is used, so anything inside or crossing that
        ''' box is selected; AutoCAD tests against the polygon itself.
        ''' </summary>
        Public Function SelectCrossingPolygon(pts As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
            Dim e As New Extents3d()
            For Each p In pts
                e.AddPoint(p)
            Next
            Return SelectCrossingWindow(e.MinPoint, e.MaxPoint, filter)
        End Function
        Public Function SelectWindowPolygon(pts As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
            Dim e As New Extents3d()
            For Each p In pts
                e.AddPoint(p)
            Next
            Return SelectWindow(e.MinPoint, e.MaxPoint, filter)
        End Function
        ''' <summary>
        ''' The fence is treated as a crossing box around its points; AutoCAD selects only objects
        ''' that the fence line actually crosses.
        ''' </summary>
        Public Function SelectFence(pts As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
            Return SelectCrossingPolygon(pts, filter)
        End Function
        Public Function SelectAtPoint(p As Point3d, filter As SelectionFilter) As PromptSelectionResult
            Dim e = AtPoint(p)
            Return Result(If(e Is Nothing OrElse (filter IsNot Nothing AndAlso Not filter.Matches(e)), New ObjectId() {}, {e.ObjectId}))
        End Function

        Public Event PromptedForSelection As EventHandler
        Public Event SelectionAdded As EventHandler
        Public Event PointMonitor As EventHandler
        Public Event EnteringQuiescentState As EventHandler
        Public Event LeavingQuiescentState As EventHandler
        Friend Sub RaiseQuiescentState(entering As Boolean)
            If entering Then RaiseEvent EnteringQuiescentState(Me, EventArgs.Empty) Else RaiseEvent LeavingQuiescentState(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class CommandResult
        Public Function GetAwaiter() As CommandResult
            Return Me
        End Function
        Public ReadOnly Property IsCompleted As Boolean
            Get
                Return True
            End Get
        End Property
        Public Sub GetResult()
        End Sub
        Public Sub OnCompleted(continuation As Action)
            continuation()
        End Sub
    End Class

End Namespace
