' Start example for the Revit stand-in: opens the model named on the command line (a plain file, see OpenModel) or
' else a small cabinet document made by code, calls the add-in's OnStartup, then Execute of the command given (a button
' text or a command class name). Message boxes and file dialogs are put on the console and answered from its input, as
' acad.exe does; the UI thread runs until the add-in's windows are closed.
' Usage: RevitHost.exe <button text or command class, e.g. SCIMHelpCommand> [model file] [add-in dll]
Imports System.Reflection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module Program

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: RevitHost.exe <button text or command class> [model file] [add-in dll]")
            Return 2
        End If
        Dim addIn = Assembly.LoadFrom(If(args.Skip(1).FirstOrDefault(Function(a) a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase)), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SCIMConnect.dll")))
        Dim model = args.Skip(1).FirstOrDefault(Function(a) Not a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
        CommandLine.EchoInput = Console.IsInputRedirected
        MessageBoxes.Install()
        FileDialogs.Install()
        Dim controlled As New UIControlledApplication
        Dim appType = addIn.GetTypes().First(Function(t) GetType(IExternalApplication).IsAssignableFrom(t))
        Try
            Dim r = CType(Activator.CreateInstance(appType), IExternalApplication).OnStartup(controlled)
            Console.WriteLine("OnStartup: " & r.ToString)
        Catch ex As Exception
            Console.WriteLine("OnStartup failed: " & ex.GetBaseException.Message)
        End Try
        Dim className = args(0)
        For Each p In controlled.Panels
            For Each b As PushButton In p.Items
                Console.WriteLine("button " & b.ItemText.Trim & " -> " & b.ClassName)
                If b.ItemText.Trim.Equals(args(0).Trim, StringComparison.OrdinalIgnoreCase) Then className = b.ClassName
            Next
        Next
        Dim cmdType = If(addIn.GetType(className, False, True), addIn.GetTypes().FirstOrDefault(Function(t) t.Name.Equals(className, StringComparison.OrdinalIgnoreCase)))
        If cmdType Is Nothing Then
            Console.WriteLine("no such command: " & args(0))
            Return 1
        End If
        Dim uiapp As New UIApplication With {.ActiveUIDocument = New UIDocument(If(model Is Nothing, SampleCabinet(), OpenModel(model)))}
        Dim message As String = ""
        Dim result As Result
        Try
            result = CType(Activator.CreateInstance(cmdType), IExternalCommand).Execute(New ExternalCommandData(uiapp), message, New ElementSet)
            ' the add-in's work goes on while its windows are open
            Do While System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Any(Function(f) f.Visible)
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        Catch ex As Exception
            ' What Revit does with an exception out of a command: report it as failed.
            Console.WriteLine(className & " failed: " & ex.Message)
            Return 1
        End Try
        Console.WriteLine(className & ": " & result.ToString & If(message <> "", " " & message, ""))
        Return If(result = Result.Succeeded, 0, 1)
    End Function

    ''' <summary>
    ''' A model file: one part a line, "PART material|x y z dx dy dz|parameter=value|..." (lower corner and size in feet),
    ''' the materials made as first named; the document takes the file's name.
    ''' </summary>
    Function OpenModel(fileName As String) As Document
        Dim doc As New Document(IO.Path.GetFileNameWithoutExtension(fileName))
        Dim materials As New Dictionary(Of String, Material)
        For Each line In IO.File.ReadAllLines(fileName).Where(Function(l) l.StartsWith("PART "))
            Dim f = line.Substring(5).Split("|"c)
            If Not materials.ContainsKey(f(0)) Then materials(f(0)) = doc.Add(New Material With {.Name = f(0)})
            Dim v = f(1).Split(" "c).Select(Function(t) Double.Parse(t, Globalization.CultureInfo.InvariantCulture)).ToArray()
            Dim part = doc.Add(New Part With {.Name = "Part", .MaterialId = materials(f(0)).Id, .X = v(0), .Y = v(1), .Z = v(2), .DX = v(3), .DY = v(4), .DZ = v(5)})
            For Each p In f.Skip(2)
                part.SetParameter(p.Substring(0, p.IndexOf("="c)), p.Substring(p.IndexOf("="c) + 1))
            Next
        Next
        Return doc
    End Function

    ''' <summary>A cabinet of parts (sizes in feet): two marked sides, an unmarked top and back, and an air gap.</summary>
    Function SampleCabinet() As Document
        Dim doc As New Document("Cabinet")
        Dim maple = doc.Add(New Material With {.Name = "Maple 3/4"})
        Dim birch = doc.Add(New Material With {.Name = "Birch 1/4"})
        Dim air = doc.Add(New Material With {.Name = "Air"})
        Dim left = doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5})
        left.SetParameter("Mark", "Left Side")
        Dim right = doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 2.9375, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5})
        right.SetParameter("Mark", "Right Side")
        doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 0.0625, .Z = 2.4375, .DX = 2.875, .DY = 1.9375, .DZ = 0.0625})
        doc.Add(New Part With {.Name = "Part", .MaterialId = birch.Id, .X = 0.0625, .Y = 1.9167, .DX = 2.875, .DY = 0.0208, .DZ = 2.4375})
        doc.Add(New Part With {.Name = "Part", .MaterialId = air.Id, .X = 0.0625, .Y = 0.0625, .DX = 2.875, .DY = 1.8, .DZ = 0.01})
        Return doc
    End Function

End Module
