' Start example for the Solid Edge stand-in: opens the model named on the command line (the stand-in's own
' document file, see Documents.Open) or else a small cabinet assembly made by code, loads the add-in through its entry
' class and presses the button given. Message boxes and file dialogs are put on the console and answered from its
' input, as acad.exe does; the UI thread runs until the add-in's windows (its progress dialog) are closed.
' Usage: SolidEdgeHost.exe <button label or command id> [model.asm|.par|.psm] [add-in dll]
Imports System.Reflection
Imports SolidEdgeCommunity.AddIn
Imports SolidEdgeFramework
Imports SolidEdgeAssembly
Imports SolidEdgePart

Module Program

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: SolidEdgeHost.exe <button label or command id> [model.asm|.par|.psm] [add-in dll]")
            Return 2
        End If
        Dim addInPath = If(args.Skip(1).FirstOrDefault(Function(a) a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase)), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SECIMAddIn.dll"))
        Dim model = args.Skip(1).FirstOrDefault(Function(a) Not a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
        CommandLine.EchoInput = Console.IsInputRedirected
        MessageBoxes.Install()
        FileDialogs.Install()
        Dim app As New SolidEdgeFramework.Application
        If model IsNot Nothing Then
            app.Documents.Open(IO.Path.GetFullPath(model))
        Else
            app.Documents.Add(SampleCabinet(IO.Path.Combine(Environment.CurrentDirectory, "Cabinet.asm")))
        End If
        Console.WriteLine("active document: " & CType(app.ActiveDocument, SolidEdgeDocument).FullName)

        Dim entry = Assembly.LoadFrom(addInPath).GetTypes().First(Function(t) GetType(SolidEdgeAddIn).IsAssignableFrom(t) AndAlso Not t.IsAbstract)
        Dim controller As New RibbonController
        SolidEdgeAddIn.Load(entry, app, controller)
        For Each r In controller.Ribbons
            For Each c In r.Controls
                Console.WriteLine("button " & c.CommandId & ": " & c.Label)
            Next
        Next
        Console.WriteLine("pressing " & args(0))
        If Not controller.Press(args(0)) Then
            Console.WriteLine("no such button: " & args(0))
            Return 1
        End If
        ' the add-in's work goes on (a BackgroundWorker invoking onto this thread) while its windows are open
        Do While System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Any(Function(f) f.Visible)
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return 0
    End Function

    ''' <summary>A cabinet: two sides, a top and a back, each part one box-shaped body with a material.</summary>
    Function SampleCabinet(path As String) As AssemblyDocument
        Dim dir = IO.Path.GetDirectoryName(path)
        Dim side As New PartDocument(IO.Path.Combine(dir, "Side.par"), "Maple 3/4")
        side.AddBody("Side", 0, 0, 0, 0.75, 23.25, 30)
        side.Properties("Custom").Add("Label1", "Left/Right")
        Dim top As New PartDocument(IO.Path.Combine(dir, "Top.par"), "Maple 3/4")
        top.AddBody("Top", 0, 0, 0, 34.5, 23.25, 0.75)
        Dim back As New PartDocument(IO.Path.Combine(dir, "Back.par"), "Birch 1/4")
        back.AddBody("Back", 0, 0, 0, 34.5, 0.25, 30)
        Dim asm As New AssemblyDocument(path)
        asm.AddOccurrence(side)
        asm.AddOccurrence(side, 35.25)
        asm.AddOccurrence(top, 0.75, 0, 29.25)
        asm.AddOccurrence(back, 0.75, 23.25)
        Return asm
    End Function

End Module
