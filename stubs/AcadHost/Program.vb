' Stand-in for AutoCAD itself (acad.exe): a command-line host for the AutoCAD stand-in (stubs/AutoCAD).
' Usage: acad.exe [plugin.dll ...] [/ld plugin.dll] [/b script.scr] [drawing.dwg] [/nologo] [/t template] [/p profile]
' It loads the plug-in assemblies in the order given (plus those listed one per line in acad.autoload beside the
' exe), calls each IExtensionApplication.Initialize, opens the drawing (or starts a new one), runs the /b script and
' then reads commands from standard input until it ends or QUIT (with /b it stays open after the input ends, as
' AutoCAD started by another program does, running commands other threads queue, until QUIT). Input is read like AutoCAD's command line: a space or
' the end of a line ends an input, a command's prompts take the next inputs.
Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.Runtime

Public Module Program

    Private ReadOnly Loaded As New List(Of Assembly)
    Private ReadOnly Extensions As New List(Of IExtensionApplication)
    Private ReadOnly ProbeDirs As New List(Of String)

    Public Function Main(args As String()) As Integer
        Dim plugins As New List(Of String)
        Dim script As String = Nothing
        Dim drawing As String = Nothing
        Dim template As String = Nothing
        Dim i = 0
        While i < args.Length
            Dim a = args(i).Trim()
            Dim lower = a.ToLowerInvariant()
            If lower = "/b" AndAlso i + 1 < args.Length Then
                i += 1 : script = args(i).Trim(""""c)
            ElseIf lower = "/ld" AndAlso i + 1 < args.Length Then
                i += 1 : plugins.Add(args(i).Trim(""""c))
            ElseIf lower = "/t" AndAlso i + 1 < args.Length Then
                i += 1 : template = args(i).Trim(""""c)
            ElseIf (lower = "/p" OrElse lower = "/s" OrElse lower = "/product" OrElse lower = "/language" OrElse lower = "/v") AndAlso i + 1 < args.Length Then
                i += 1
            ElseIf lower.StartsWith("/") AndAlso Not File.Exists(a) Then
                ' /nologo, /nohardware and the like
            ElseIf lower.EndsWith(".dll") OrElse lower.EndsWith(".exe") Then
                plugins.Add(a.Trim(""""c))
            ElseIf lower.EndsWith(".scr") Then
                script = a.Trim(""""c)
            ElseIf a <> "" Then
                drawing = a.Trim(""""c)
            End If
            i += 1
        End While

        CommandLine.EchoInput = Console.IsInputRedirected
        ' started with /b (as the add-ins start AutoCAD) it stays open after its input ends, until QUIT
        CommandLine.KeepRunningAfterInput = script IsNot Nothing
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf Resolve
        HostCommands.Register()

        Dim dm = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager
        Try
            If drawing IsNot Nothing AndAlso File.Exists(drawing) Then dm.Open(Path.GetFullPath(drawing)) Else dm.Add(template)
        Catch ex As System.Exception
            CommandLine.WriteLine("Cannot open " & drawing & ": " & ex.Message)
            dm.Add(template)
        End Try

        Dim autoload = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "acad.autoload")
        If File.Exists(autoload) Then
            For Each l In File.ReadAllLines(autoload)
                Dim t = l.Trim()
                If t <> "" AndAlso Not t.StartsWith("#") Then plugins.Add(If(Path.IsPathRooted(t), t, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, t)))
            Next
        End If
        For Each p In plugins
            NetLoad(p)
        Next

        If script IsNot Nothing Then
            If File.Exists(script) Then
                CommandLine.RunScript(script)
            Else
                CommandLine.WriteLine("Script file " & script & " not found.")
            End If
        End If
        CommandLine.RunLoop()

        For Each x In Extensions
            Try
                x.Terminate()
            Catch ex As System.Exception
                CommandLine.WriteLine("Terminate failed: " & ex.Message)
            End Try
        Next
        Return 0
    End Function

    ''' <summary>Loads a plug-in as NETLOAD does: registers its commands and runs its IExtensionApplication.Initialize.</summary>
    Public Sub NetLoad(file As String)
        Dim full = Path.GetFullPath(file)
        If Not IO.File.Exists(full) Then
            CommandLine.WriteLine("Assembly file " & file & " not found.")
            Return
        End If
        Dim asm As Assembly
        Try
            asm = Assembly.LoadFrom(full)
        Catch ex As System.Exception
            CommandLine.WriteLine("Cannot load assembly " & file & ": " & ex.Message)
            Return
        End Try
        If Loaded.Contains(asm) Then Return
        Loaded.Add(asm)
        Dim dir = Path.GetDirectoryName(full)
        If Not ProbeDirs.Contains(dir) Then ProbeDirs.Add(dir)

        ' the extension application: the one the assembly names, else every class implementing the interface
        Dim extTypes As New List(Of Type)
        For Each ea As ExtensionApplicationAttribute In asm.GetCustomAttributes(GetType(ExtensionApplicationAttribute), False)
            If ea.Type IsNot Nothing Then extTypes.Add(ea.Type)
        Next
        If extTypes.Count = 0 Then
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            extTypes.AddRange(types.Where(Function(t) GetType(IExtensionApplication).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso Not t.IsInterface))
        End If
        For Each t In extTypes
            Try
                Dim x = DirectCast(Activator.CreateInstance(t, True), IExtensionApplication)
                x.Initialize()
                Extensions.Add(x)
            Catch ex As System.Exception
                Dim inner = If(ex.InnerException, ex)
                CommandLine.WriteLine("Initialize of " & t.FullName & " failed: " & inner.GetType().Name & ": " & inner.Message)
            End Try
        Next
        Dim n = CommandLine.RegisterAssembly(asm)
        CommandLine.WriteLine("Loaded " & Path.GetFileName(full) & " (" & n & " commands and functions).")
    End Sub

    Private Function Resolve(sender As Object, e As ResolveEventArgs) As Assembly
        Dim name = New AssemblyName(e.Name).Name
        Dim already = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) String.Equals(a.GetName().Name, name, StringComparison.OrdinalIgnoreCase))
        If already IsNot Nothing Then Return already
        For Each d In ProbeDirs.Concat({AppDomain.CurrentDomain.BaseDirectory})
            For Each ext In {".dll", ".exe"}
                Dim f = Path.Combine(d, name & ext)
                If IO.File.Exists(f) Then Return Assembly.LoadFrom(f)
            Next
        Next
        Return Nothing
    End Function

End Module
