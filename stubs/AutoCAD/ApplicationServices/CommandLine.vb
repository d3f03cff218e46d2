' Stand-in for the AutoCAD .NET API: the command line. Not part of the real API: the host (stubs/AcadHost) and the
' stand-in share it. It holds the registered commands ([CommandMethod] and [LispFunction] methods of the loaded
' assemblies plus the host's own), reads input tokens like AutoCAD's command line (a space or the end of a line ends an
' input; "quoted text" and (lisp expressions) stay whole) from text queued by SendStringToExecute/Editor.Command first,
' then from the host's input, and runs commands.
Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class CommandLine
        Private Sub New()
        End Sub
        Public Shared Property Input As TextReader = Console.In
        Public Shared Property Output As TextWriter = Console.Out
        ''' <summary>Echo each input after its prompt (as AutoCAD echoes script input); off for a typing user.</summary>
        Public Shared Property EchoInput As Boolean = True
        Private Shared ReadOnly _queue As New LinkedList(Of String)
        Private Shared _buffer As String
        Private Shared _bufferFromInput As Boolean

        Public Class CommandEntry
            Public Property Name As String
            Public Property Method As MethodInfo
            Public Property Flags As CommandFlags
            Public Property Builtin As Action
        End Class
        Private Shared ReadOnly _commands As New Dictionary(Of String, CommandEntry)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _lisp As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _instances As New Dictionary(Of Document, Dictionary(Of Type, Object))
        Private Shared _depth As Integer
        Public Shared Property QuitRequested As Boolean

        Public Shared Sub WriteLine(s As String)
            Output.WriteLine(s)
            Output.Flush()
        End Sub
        Public Shared Sub Write(s As String)
            Output.Write(s)
            Output.Flush()
        End Sub

        ''' <summary>Queues text as if typed: each line of it is read before the host's input. At the front when runNow.</summary>
        Public Shared Sub Enqueue(text As String, Optional atFront As Boolean = False)
            If text Is Nothing Then Return
            ' ESC cancels a running command; at the command prompt it does nothing
            text = text.Replace(ChrW(27), ChrW(27) & vbLf)
            Dim lines = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split({vbLf(0)})
            ' a trailing newline ends the last line, it does not add an empty one
            Dim n = lines.Length
            If n > 1 AndAlso lines(n - 1) = "" Then n -= 1
            SyncLock _lock
                If atFront Then
                    For i = n - 1 To 0 Step -1
                        _queue.AddFirst(lines(i))
                    Next
                Else
                    For i = 0 To n - 1
                        _queue.AddLast(lines(i))
                    Next
                End If
                Threading.Monitor.PulseAll(_lock)
            End SyncLock
        End Sub
        Public Shared ReadOnly Property HasQueuedInput As Boolean
            Get
                SyncLock _lock
                    Return _queue.Count > 0 OrElse (_buffer IsNot Nothing AndAlso Not _bufferFromInput)
                End SyncLock
            End Get
        End Property

        Private Shared ReadOnly _lock As New Object()
        Private Shared ReadOnly _inputLines As New Queue(Of String)
        Private Shared _inputEnded As Boolean
        Private Shared _reader As Threading.Thread
        ''' <summary>Keep waiting for queued commands (from other threads) after the host's input has ended.</summary>
        Public Shared Property KeepRunningAfterInput As Boolean

        ''' <summary>Reads the host's input on its own thread, so text queued by other threads runs while it waits.</summary>
        Private Shared Sub StartReader()
            If _reader IsNot Nothing Then Return
            _reader = New Threading.Thread(AddressOf ReadInput) With {.IsBackground = True, .Name = "command line input"}
            _reader.Start()
        End Sub
        Private Shared Sub ReadInput()
            Do
                Dim l As String
                Try
                    l = Input.ReadLine()
                Catch ex As IO.IOException
                    l = Nothing
                End Try
                SyncLock _lock
                    If l Is Nothing Then
                        _inputEnded = True
                    Else
                        _inputLines.Enqueue(l)
                    End If
                    Threading.Monitor.PulseAll(_lock)
                End SyncLock
                If l Is Nothing Then Exit Do
            Loop
        End Sub

        Private Shared Function NextLine() As Boolean
            StartReader()
            SyncLock _lock
                Do
                    If _queue.Count > 0 Then
                        _buffer = _queue.First.Value : _queue.RemoveFirst() : _bufferFromInput = False
                        Return True
                    End If
                    If _inputLines.Count > 0 Then
                        _buffer = _inputLines.Dequeue() : _bufferFromInput = True
                        Return True
                    End If
                    If QuitRequested Then Return False
                    If _inputEnded AndAlso Not KeepRunningAfterInput Then Return False
                    Threading.Monitor.Wait(_lock, 250)
                Loop
            End SyncLock
        End Function

        ''' <summary>The next input: up to a space (or the whole rest of the line when allowSpaces). Nothing at the end of input.</summary>
        Public Shared Function ReadToken(allowSpaces As Boolean) As String
            If _buffer Is Nothing AndAlso Not NextLine() Then Return Nothing
            Dim b = _buffer
            Dim tok As String
            Dim rest As String
            If allowSpaces Then
                tok = b : rest = Nothing
            ElseIf b.StartsWith("""") Then
                Dim e = b.IndexOf(""""c, 1)
                If e < 0 Then e = b.Length
                tok = b.Substring(1, Math.Max(0, e - 1))
                rest = If(e + 1 < b.Length, b.Substring(e + 1), Nothing)
                If rest IsNot Nothing AndAlso rest.StartsWith(" ") Then rest = rest.Substring(1)
                If rest = "" Then rest = Nothing
            ElseIf b.StartsWith("(") Then
                Dim depth = 0, i = 0, inStr = False
                Do While i < b.Length
                    Dim c = b(i)
                    If c = """"c Then inStr = Not inStr
                    If Not inStr Then
                        If c = "("c Then depth += 1
                        If c = ")"c Then depth -= 1
                    End If
                    i += 1
                    If depth = 0 Then Exit Do
                Loop
                tok = b.Substring(0, i)
                rest = If(i < b.Length, b.Substring(i), Nothing)
                If rest IsNot Nothing AndAlso rest.StartsWith(" ") Then rest = rest.Substring(1)
                If rest = "" Then rest = Nothing
            Else
                Dim sp = b.IndexOf(" "c)
                If sp < 0 Then
                    tok = b : rest = Nothing
                Else
                    tok = b.Substring(0, sp) : rest = b.Substring(sp + 1)
                    ' a space at the very end is the Enter that ends the token
                    If rest = "" Then rest = Nothing
                End If
            End If
            _buffer = rest
            If EchoInput OrElse Not _bufferFromInput Then WriteLine(If(tok = ChrW(27), "*Cancel*", tok)) Else Output.Flush()
            Return tok
        End Function
        ''' <summary>Queues the lines of a script file before anything else still to be read.</summary>
        Public Shared Sub RunScript(fileName As String)
            Dim lines = IO.File.ReadAllLines(fileName)
            SyncLock _lock
                ' the rest of the current line stays after the script
                If _buffer IsNot Nothing Then _queue.AddFirst(_buffer) : _buffer = Nothing
                For i = lines.Length - 1 To 0 Step -1
                    _queue.AddFirst(lines(i).Replace(ChrW(27), ""))
                Next
                Threading.Monitor.PulseAll(_lock)
            End SyncLock
        End Sub

        ' ---------------- registration ----------------
        Public Shared Sub RegisterBuiltin(name As String, body As Action)
            _commands(name) = New CommandEntry() With {.Name = name, .Builtin = body}
        End Sub
        ''' <summary>Registers the [CommandMethod] and [LispFunction] methods of an assembly; returns how many.</summary>
        Public Shared Function RegisterAssembly(asm As Assembly) As Integer
            Dim count = 0
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
                For Each le In ex.LoaderExceptions.Take(5)
                    WriteLine("; could not load a type: " & le.Message)
                Next
            End Try
            For Each t In types
                Dim methods As MethodInfo()
                Try
                    methods = t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                Catch
                    Continue For
                End Try
                For Each m In methods
                    Dim cms As Object()
                    Try
                        cms = m.GetCustomAttributes(GetType(CommandMethodAttribute), False)
                    Catch
                        Continue For
                    End Try
                    For Each cm As CommandMethodAttribute In cms
                        ' as AutoCAD, a name another method already holds is refused and the first registration stays
                        Dim had As CommandEntry = Nothing
                        If _commands.TryGetValue(cm.GlobalName, had) AndAlso had.Method IsNot m Then WriteLine("; command " & cm.GlobalName.ToUpperInvariant() & " already defined, " & t.Name & "." & m.Name & " not registered") : Continue For
                        _commands(cm.GlobalName) = New CommandEntry() With {.Name = cm.GlobalName, .Method = m, .Flags = cm.Flags}
                        count += 1
                    Next
                    For Each lf As LispFunctionAttribute In m.GetCustomAttributes(GetType(LispFunctionAttribute), False)
                        _lisp(lf.GlobalName) = m
                        count += 1
                    Next
                Next
            Next
            Return count
        End Function
        Public Shared ReadOnly Property CommandNames As IEnumerable(Of String)
            Get
                Return _commands.Keys
            End Get
        End Property
        Public Shared Function IsCommand(name As String) As Boolean
            Return _commands.ContainsKey(StripPrefixes(name))
        End Function
        Private Shared Function StripPrefixes(name As String) As String
            If _commands.ContainsKey(name) Then Return name   ' a command registered with its prefix (_SCIMRESTOREASSEMBLYVIEW)
            Dim n = name
            While n.Length > 0 AndAlso (n(0) = "_"c OrElse n(0) = "."c OrElse n(0) = "-"c OrElse n(0) = "'"c)
                n = n.Substring(1)
            End While
            If _commands.ContainsKey(n) Then Return n
            ' -INSERT style names are their own commands when registered so
            Dim m = name.TrimStart("_"c, "."c, "'"c)
            If _commands.ContainsKey(m) Then Return m
            Return n
        End Function

        ' ---------------- running ----------------
        ''' <summary>The thread that reads and runs the commands (RunLoop's); Nothing before it starts.</summary>
        Public Shared Property LoopThread As Threading.Thread
        ''' <summary>Reads and runs commands until the input ends (or QUIT).</summary>
        Public Shared Sub RunLoop()
            LoopThread = Threading.Thread.CurrentThread
            Do
                If QuitRequested Then Exit Do
                Application.RaiseIdle()
                If QuitRequested Then Exit Do
                Write("Command: ")
                Dim tok = ReadToken(False)
                If tok Is Nothing Then
                    WriteLine("")
                    Exit Do
                End If
                If tok = "" OrElse tok = ChrW(27) Then Continue Do
                Execute(tok)
            Loop
        End Sub
        ''' <summary>Runs the queued text (from SendStringToExecute) now, as AutoCAD does when the command ends.</summary>
        Public Shared Sub DrainQueue()
            While HasQueuedInput
                Dim tok = ReadToken(False)
                If tok Is Nothing Then Exit While
                If tok = "" OrElse tok = ChrW(27) Then Continue While
                Execute(tok)
            End While
        End Sub

        Public Shared Sub Execute(token As String)
            If token.StartsWith("(") Then
                WriteLine(Lisp.Format(Lisp.Evaluate(token)))
                Return
            End If
            Dim name = StripPrefixes(token)
            Dim entry As CommandEntry = Nothing
            If Not _commands.TryGetValue(name, entry) Then
                ' a system variable's name works as a command that sets it
                If Application.TryGetSystemVariable(name) IsNot Nothing Then
                    SetVariableInteractive(name)
                    Return
                End If
                WriteLine("Unknown command """ & token.ToUpperInvariant() & """.  Press F1 for help.")
                Return
            End If
            RunCommand(entry)
        End Sub

        ''' <summary>Prompts for a system variable's new value (Enter keeps it) and sets it with the variable's type.</summary>
        Public Shared Sub SetVariableInteractive(name As String)
            Dim cur = Application.TryGetSystemVariable(name)
            If cur Is Nothing Then
                WriteLine("Unknown variable name.")
                Return
            End If
            Write("Enter new value for " & name.ToUpperInvariant() & " <" & Convert.ToString(cur, Globalization.CultureInfo.InvariantCulture) & ">: ")
            Dim v = ReadToken(TypeOf cur Is String)
            If String.IsNullOrEmpty(v) OrElse v = ChrW(27) Then Return
            Try
                Dim value As Object = v
                If TypeOf cur Is Short Then
                    value = Short.Parse(v, Globalization.CultureInfo.InvariantCulture)
                ElseIf TypeOf cur Is Integer Then
                    value = Integer.Parse(v, Globalization.CultureInfo.InvariantCulture)
                ElseIf TypeOf cur Is Double Then
                    value = Double.Parse(v, Globalization.CultureInfo.InvariantCulture)
                ElseIf TypeOf cur Is Geometry.Point3d OrElse TypeOf cur Is Geometry.Point2d Then
                    Dim p As Geometry.Point3d
                    If Not EditorInput.Editor.ParsePoint(v, p) Then WriteLine("Requires a point.") : Return
                    value = If(TypeOf cur Is Geometry.Point2d, CObj(New Geometry.Point2d(p.X, p.Y)), p)
                ElseIf v = "." Then
                    value = ""
                End If
                Application.SetSystemVariable(name, value)
            Catch ex As System.Exception
                WriteLine("Invalid value for " & name.ToUpperInvariant() & ": " & ex.Message)
            End Try
        End Sub

        Public Shared Sub RunCommand(entry As CommandEntry)
            Dim doc = Application.DocumentManager.MdiActiveDocument
            ' a document command leaves the document's quiescent state, back at the Command: prompt it enters it again;
            ' a Session command runs in the application context and leaves it as it is
            Dim quiescence = _depth = 0 AndAlso doc IsNot Nothing AndAlso (entry.Flags And CommandFlags.Session) = 0
            _depth += 1
            Try
                If quiescence Then doc.Editor.RaiseQuiescentState(False)
                If doc IsNot Nothing Then doc.RaiseCommandWillStart(entry.Name)
                If entry.Builtin IsNot Nothing Then
                    entry.Builtin.Invoke()
                Else
                    Dim target As Object = Nothing
                    If Not entry.Method.IsStatic Then target = InstanceFor(doc, entry.Method.DeclaringType)
                    entry.Method.Invoke(target, Nothing)
                End If
                If doc IsNot Nothing Then doc.RaiseCommandEnded(entry.Name)
            Catch ex As TargetInvocationException
                Report(entry.Name, ex.InnerException)
                If doc IsNot Nothing Then doc.RaiseCommandCancelled(entry.Name)
            Catch ex As System.Exception
                Report(entry.Name, ex)
                If doc IsNot Nothing Then doc.RaiseCommandCancelled(entry.Name)
            Finally
                _depth -= 1
                If quiescence Then doc.Editor.RaiseQuiescentState(True)
            End Try
        End Sub
        Private Shared Sub Report(name As String, ex As System.Exception)
            WriteLine("Unhandled exception in command " & name.ToUpperInvariant() & ": " & ex.GetType().FullName & ": " & ex.Message)
            Dim st = ex.StackTrace
            If st IsNot Nothing Then WriteLine(String.Join(Environment.NewLine, st.Split({Environment.NewLine}, StringSplitOptions.None).Where(Function(l) Not l.Contains("System.Reflection") AndAlso Not l.Contains("wrapper managed-to-native")).Take(8)))
        End Sub
        Private Shared Function InstanceFor(doc As Document, t As Type) As Object
            Dim key = If(doc, Application.DocumentManager.NoDocument)
            Dim perDoc As Dictionary(Of Type, Object) = Nothing
            If Not _instances.TryGetValue(key, perDoc) Then perDoc = New Dictionary(Of Type, Object) : _instances(key) = perDoc
            Dim o As Object = Nothing
            If Not perDoc.TryGetValue(t, o) Then o = Activator.CreateInstance(t, True) : perDoc(t) = o
            Return o
        End Function

        ''' <summary>Calls a [LispFunction] with its arguments; Nothing when none is registered under the name.</summary>
        Friend Shared Function CallLisp(name As String, args As DatabaseServices.ResultBuffer, ByRef found As Boolean) As Object
            Dim m As MethodInfo = Nothing
            found = _lisp.TryGetValue(name, m)
            If Not found Then Return Nothing
            Dim doc = Application.DocumentManager.MdiActiveDocument
            Dim target As Object = Nothing
            If Not m.IsStatic Then target = InstanceFor(doc, m.DeclaringType)
            Dim ps = m.GetParameters()
            Try
                Return m.Invoke(target, If(ps.Length = 0, Nothing, New Object() {args}))
            Catch ex As TargetInvocationException
                WriteLine("; error: " & ex.InnerException.Message)
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>The little AutoLISP the command line needs: (name args...) calls a [LispFunction] or a few built-ins
    ''' (setvar, getvar, command, princ, strcat, +, -, *, /); atoms are numbers, "strings", T and nil.</summary>
    Public NotInheritable Class Lisp
        Private Sub New()
        End Sub
        Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Public Shared Function Evaluate(expr As String) As Object
            Dim pos = 0
            Return Eval(Parse(expr, pos))
        End Function
        Private Class Sym
            Public Name As String
        End Class
        Private Shared Function Parse(s As String, ByRef pos As Integer) As Object
            While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                pos += 1
            End While
            If pos >= s.Length Then Return Nothing
            Dim c = s(pos)
            If c = "("c Then
                pos += 1
                Dim items As New List(Of Object)
                Do
                    While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                        pos += 1
                    End While
                    If pos >= s.Length Then Exit Do
                    If s(pos) = ")"c Then pos += 1 : Exit Do
                    items.Add(Parse(s, pos))
                Loop
                Return items
            End If
            If c = """"c Then
                Dim sb As New Text.StringBuilder()
                pos += 1
                While pos < s.Length AndAlso s(pos) <> """"c
                    If s(pos) = "\"c AndAlso pos + 1 < s.Length Then
                        pos += 1
                        sb.Append(If(s(pos) = "n"c, vbLf, s(pos).ToString()))
                    Else
                        sb.Append(s(pos))
                    End If
                    pos += 1
                End While
                pos += 1
                Return sb.ToString()
            End If
            ' A quote only parses the next form. '(1 2) still comes back as the list, because its
            ' head is not a symbol, but 'abc becomes a Sym, which Eval turns into nil. So (princ
            ' 'abc) prints nil here, where AutoLISP prints ABC.
            If c = "'"c Then
                pos += 1
                Return Parse(s, pos)
            End If
            Dim start = pos
            While pos < s.Length AndAlso Not Char.IsWhiteSpace(s(pos)) AndAlso s(pos) <> ")"c AndAlso s(pos) <> "("c
                pos += 1
            End While
            Dim atom = s.Substring(start, pos - start)
            Dim i As Integer, d As Double
            If Integer.TryParse(atom, Globalization.NumberStyles.Integer, Inv, i) Then Return i
            If Double.TryParse(atom, Globalization.NumberStyles.Float, Inv, d) Then Return d
            If atom.Equals("nil", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            If atom.Equals("T", StringComparison.OrdinalIgnoreCase) Then Return True
            Return New Sym With {.Name = atom}
        End Function
        Private Shared Function Eval(form As Object) As Object
            Dim lst = TryCast(form, List(Of Object))
            If lst Is Nothing Then
                ' Every symbol evaluates to nil, and setq is not among the built-ins, so no Lisp
                ' variable can be set or read here.
                If TypeOf form Is Sym Then Return Nothing
                Return form
            End If
            If lst.Count = 0 Then Return Nothing
            Dim head = TryCast(lst(0), Sym)
            ' A list whose first element is not a symbol, such as (1 2), is returned as data here;
            ' in AutoLISP, evaluating it is a bad function error.
            If head Is Nothing Then Return lst
            Dim args = lst.Skip(1).Select(Function(a) Eval(a)).ToList()
            Dim found As Boolean
            Dim rb As New DatabaseServices.ResultBuffer()
            For Each a In args
                rb.Add(ToTyped(a))
            Next
            Dim r = CommandLine.CallLisp(head.Name, rb, found)
            If found Then Return FromResult(r)
            Select Case head.Name.ToLowerInvariant()
                Case "setvar"
                    Application.SetSystemVariable(CStr(args(0)), args(1)) : Return args(1)
                Case "getvar"
                    Return Application.GetSystemVariable(CStr(args(0)))
                Case "command", "command-s", "vl-cmdf"
                    CommandLine.Enqueue(String.Join(" ", args.Select(Function(a) If(a Is Nothing, "", Format(a).Trim(""""c)))), True)
                    CommandLine.DrainQueue()
                    Return Nothing
                Case "princ", "print", "prin1"
                    If args.Count > 0 Then CommandLine.Write(If(TypeOf args(0) Is String, CStr(args(0)), Format(args(0))))
                    Return If(args.Count > 0, args(0), Nothing)
                Case "strcat" : Return String.Concat(args.Select(Function(a) CStr(a)))
                ' The sum is always a Double, so (+ 1 2) gives 3.0, which Format prints as 3.
                ' AutoLISP keeps an integer result when every argument is an integer; * and - here
                ' also always give Doubles.
                Case "+" : Return args.Sum(Function(a) CDbl(a))
                Case "*" : Return args.Aggregate(1.0, Function(x, a) x * CDbl(a))
                Case "-" : Return If(args.Count = 1, -CDbl(args(0)), args.Skip(1).Aggregate(CDbl(args(0)), Function(x, a) x - CDbl(a)))
                ' Division is always done on Doubles, so (/ 7 2) gives 3.5 here, where AutoLISP
                ' divides two integers to 3.
                Case "/" : Return args.Skip(1).Aggregate(CDbl(args(0)), Function(x, a) x / CDbl(a))
                Case Else
                    CommandLine.WriteLine("; error: no function definition: " & head.Name.ToUpperInvariant())
                    Return Nothing
            End Select
        End Function
        Private Shared Function ToTyped(a As Object) As DatabaseServices.TypedValue
            If a Is Nothing Then Return New DatabaseServices.TypedValue(CInt(LispDataType.Nil))
            If TypeOf a Is Boolean Then Return New DatabaseServices.TypedValue(CInt(LispDataType.T_atom))
            If TypeOf a Is Integer Then Return New DatabaseServices.TypedValue(CInt(LispDataType.Int32), a)
            If TypeOf a Is Double Then Return New DatabaseServices.TypedValue(CInt(LispDataType.Double), a)
            Return New DatabaseServices.TypedValue(CInt(LispDataType.Text), Convert.ToString(a, Inv))
        End Function
        Private Shared Function FromResult(r As Object) As Object
            Dim rb = TryCast(r, DatabaseServices.ResultBuffer)
            If rb IsNot Nothing Then
                Dim vals = rb.AsArray()
                If vals.Length = 1 Then Return FromTyped(vals(0))
                Return vals.Select(Function(v) FromTyped(v)).ToList()
            End If
            If TypeOf r Is DatabaseServices.TypedValue Then Return FromTyped(DirectCast(r, DatabaseServices.TypedValue))
            Return r
        End Function
        Private Shared Function FromTyped(v As DatabaseServices.TypedValue) As Object
            If v.TypeCode = CShort(LispDataType.Nil) Then Return Nothing
            If v.TypeCode = CShort(LispDataType.T_atom) Then Return True
            Return v.Value
        End Function
        Public Shared Function Format(v As Object) As String
            If v Is Nothing Then Return "nil"
            If TypeOf v Is Boolean Then Return If(CBool(v), "T", "nil")
            If TypeOf v Is String Then Return """" & CStr(v) & """"
            If TypeOf v Is Double Then Return CDbl(v).ToString("0.######", Inv)
            Dim l = TryCast(v, IEnumerable(Of Object))
            If l IsNot Nothing Then Return "(" & String.Join(" ", l.Select(Function(x) Format(x))) & ")"
            Return Convert.ToString(v, Inv)
        End Function
    End Class

End Namespace
