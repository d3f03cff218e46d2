' Start example for the SolidWorks stand-in: opens the part named on the command line (the stand-in's own part file,
' see PartDocClass.WriteFile) or else makes a small cabinet (saved parts and assembly under ./SolidWorksSample), loads
' the add-in with ConnectToSW and presses the toolbar command given. Message boxes and file dialogs are put on the
' console and answered from its input, as acad.exe does; the UI thread runs until the add-in's windows are closed.
' Usage: sldworks.exe <command name> [assembly|part|unsaved|model.sldprt]
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Module Program

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: sldworks.exe <command name> [assembly|part|unsaved|model.sldprt]")
            Return 2
        End If
        CommandLine.EchoInput = Console.IsInputRedirected
        MessageBoxes.Install()
        FileDialogs.Install()
        Dim app As New SldWorks()
        Dim dir = IO.Path.Combine(Environment.CurrentDirectory, "SolidWorksSample")
        Dim e As Integer, w As Integer
        Select Case If(args.Length > 1, args(1).ToLowerInvariant(), "assembly")
            Case "part" : IO.Directory.CreateDirectory(dir) : SamplePart(app, IO.Path.Combine(dir, "Side.sldprt"), "Maple 3/4", {"Side"})
            Case "unsaved" : app.NewPart()
            Case "assembly" : IO.Directory.CreateDirectory(dir) : SampleCabinet(app, dir)
            Case Else
                If app.OpenDoc6(IO.Path.GetFullPath(args(1)), swDocumentTypes_e.swDocPART, 0, "", e, w) Is Nothing Then
                    Console.WriteLine("cannot open " & args(1) & " (error " & e & ")")
                    Return 1
                End If
        End Select
        Console.WriteLine("active document: " & app.IActiveDoc2.GetTitle() & " (" & app.IActiveDoc2.GetPathName() & ")")

        Dim addin As New Solid_SELTEVIA.SwSolidSelteviaAddin
        addin.ConnectToSW(app, 1)
        For Each name In CType(app.GetCommandManager(1), CommandManager).CommandNames()
            Console.WriteLine("command: " & name)
        Next
        Console.WriteLine("pressing " & args(0))
        If Not app.PressCommand(args(0)) Then
            Console.WriteLine("no such command, or not enabled: " & args(0))
            Return 1
        End If
        ' the add-in's work goes on while its windows (a progress dialog) are open
        Do While System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Any(Function(f) f.Visible)
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return 0
    End Function

    Function SamplePart(app As SldWorks, path As String, material As String, bodies As String(), ParamArray props As String()) As PartDocClass
        Dim p = CType(app.NewPart(), PartDocClass)
        Dim x As Double = 0
        For Each b In bodies
            Dim body = CType(app.GetModeler().CreateBodyFromBox3(New Double() {x, 0, 0.381, 0, 0, 1, 0.019, 0.59, 0.762}), Body2)
            body.Name = b
            p.CreateFeatureFromBody3(body, False, 0)
            x += 0.1
        Next
        p.SetMaterialPropertyName2("", "SolidWorks Materials", material)
        For Each kv In props
            p.Extension.CustomPropertyManager("").Add3(kv.Split("="c)(0), swCustomInfoType_e.swCustomInfoText, kv.Split("="c)(1), 1)
        Next
        p.Extension.SaveAs(path, 0, 1, Nothing, 0, 0)
        Return p
    End Function

    ''' <summary>A cabinet: two sides, a top and a back.</summary>
    Sub SampleCabinet(app As SldWorks, dir As String)
        SamplePart(app, IO.Path.Combine(dir, "Side.sldprt"), "Maple 3/4", {"Side"}, "Label1=Left/Right")
        SamplePart(app, IO.Path.Combine(dir, "Top.sldprt"), "Maple 3/4", {"Top"})
        SamplePart(app, IO.Path.Combine(dir, "Back.sldprt"), "Birch 1/4", {"Back"})
        Dim asm = CType(app.NewAssembly(), AssemblyDocClass)
        asm.AddComponent4(IO.Path.Combine(dir, "Side.sldprt"), "", 0, 0, 0)
        asm.AddComponent4(IO.Path.Combine(dir, "Side.sldprt"), "", 0.895, 0, 0)
        asm.AddComponent4(IO.Path.Combine(dir, "Top.sldprt"), "", 0.45, 0, 0.75)
        asm.AddComponent4(IO.Path.Combine(dir, "Back.sldprt"), "", 0.45, 0.3, 0)
        asm.Extension.SaveAs(IO.Path.Combine(dir, "Cabinet.sldasm"), 0, 1, Nothing, 0, 0)
    End Sub

End Module
