' Start example for the Inventor stand-in: opens the model named on the command line (the stand-in's own document
' file, as Document.SaveAs writes it) or else makes a small cabinet assembly, activates the add-in server found by its ProgId in
' the add-in's dll, lists the ribbon buttons it placed and presses the one given. Message boxes and file dialogs are
' put on the console and answered from its input, as acad.exe does; the UI thread runs until the add-in's windows are
' closed.
' Usage: InventorHost.exe <button name> [model.iam|.ipt] [add-in dll]
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Inventor

Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: InventorHost.exe <button name> [model.iam|.ipt] [add-in dll]")
            Return 2
        End If
        Dim addInPath = If(args.Skip(1).FirstOrDefault(Function(a) a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase)), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ValnoTia.dll"))
        Dim model = args.Skip(1).FirstOrDefault(Function(a) Not a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
        CommandLine.EchoInput = Console.IsInputRedirected
        MessageBoxes.Install()
        FileDialogs.Install()
        Dim app As New Inventor.Application
        If model IsNot Nothing Then
            OpenModel(app, IO.Path.GetFullPath(model)).Activate()
        Else
            SampleCabinet(app, System.Environment.CurrentDirectory)
        End If

        Dim serverType = Assembly.LoadFrom(addInPath).GetTypes().First(Function(t) GetType(ApplicationAddInServer).IsAssignableFrom(t) AndAlso
            t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(Function(p) p.Value = "ValnoTia.StandardAddInServer"))
        Dim server = CType(Activator.CreateInstance(serverType), ApplicationAddInServer)
        server.Activate(New ApplicationAddInSite(app), True)

        Dim pressed As ButtonDefinition = Nothing
        For Each ribbonName In {"Part", "Assembly"}
            For Each panel In app.UserInterfaceManager.Ribbons(ribbonName).RibbonTabs("id_TabEnvironments").RibbonPanels
                For Each button In panel.CommandControls
                    Console.WriteLine(ribbonName & " / " & panel.DisplayName & ": " & button.DisplayName & " (" & button.InternalName & ")")
                    If String.Equals(button.DisplayName, args(0), StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(button.InternalName, args(0), StringComparison.OrdinalIgnoreCase) Then pressed = button
                Next
            Next
        Next
        If pressed Is Nothing Then
            Console.WriteLine("no such button: " & args(0))
            Return 1
        End If
        Console.WriteLine("pressing " & pressed.DisplayName)
        Try
            pressed.Execute()
            ' the add-in's work goes on while its windows are open
            Do While System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Any(Function(f) f.Visible)
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        Catch ex As Exception
            Console.WriteLine("the command failed: " & ex.Message)
            Return 1
        Finally
            server.Deactivate()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Opens a document file as Document.SaveAs writes it: UNITS, MATERIAL and PROPERTY set|name|value lines, a part's
    ''' SOLID boxes (name and range in centimetres), an assembly's OCCURRENCE lines (part files beside it or by full path).
    ''' </summary>
    Function OpenModel(app As Inventor.Application, fileName As String) As Document
        Dim lines = IO.File.ReadAllLines(fileName)
        If lines.Length = 0 OrElse Not lines(0).StartsWith("Inventor stand-in document") Then Throw New IO.IOException("Not an Inventor document: " & fileName)
        Dim isPart = fileName.EndsWith(".ipt", StringComparison.OrdinalIgnoreCase)
        Dim doc = app.Documents.Add(If(isPart, DocumentTypeEnum.kPartDocumentObject, DocumentTypeEnum.kAssemblyDocumentObject), "", False)
        Dim inv = Globalization.CultureInfo.InvariantCulture
        For Each line In lines.Skip(1)
            Dim key = line.Split(" "c)(0)
            Dim rest = line.Substring(Math.Min(line.Length, key.Length + 1))
            Select Case key
                Case "UNITS" : doc.UnitsOfMeasure.LengthUnits = CType([Enum].Parse(GetType(UnitsTypeEnum), rest), UnitsTypeEnum)
                Case "MATERIAL" : CType(doc, PartDocument).ComponentDefinition.Material = New Material(rest)
                Case "PROPERTY"
                    Dim f = rest.Split("|"c)
                    Dim ps = doc.PropertySets.Cast(Of PropertySet).FirstOrDefault(Function(x) x.Name = f(0))
                    If ps Is Nothing Then ps = doc.PropertySets.Add(f(0))
                    Dim known = ps.Cast(Of [Property]).FirstOrDefault(Function(x) x.Name = f(1))
                    If known IsNot Nothing Then known.Value = f(2) Else ps.Add(f(2), f(1))
                Case "SOLID"
                    If Not isPart Then Continue For
                    Dim f = rest.Split(" "c)
                    Dim v = f.Skip(f.Length - 6).Select(Function(t) Double.Parse(t, inv)).ToArray()
                    CType(doc, PartDocument).ComponentDefinition.AddBox(String.Join(" ", f.Take(f.Length - 6)), v(0), v(1), v(2), v(3), v(4), v(5))
                Case "OCCURRENCE"
                    Dim partFile = IO.Path.Combine(IO.Path.GetDirectoryName(fileName), rest)
                    Dim part = app.Documents.Cast(Of Document).FirstOrDefault(Function(d) d.FullFileName = partFile)
                    CType(doc, AssemblyDocument).ComponentDefinition.Occurrences.Add(If(part, OpenModel(app, partFile)))
            End Select
        Next
        doc.FullFileName = fileName
        Return doc
    End Function

    ''' <summary>
    ''' A cabinet in inches: two sides, a top and a back, each part one box-shaped body (lengths in centimetres,
    ''' as Inventor keeps them) with a material, a stock number and labels. The assembly is saved and made active.
    ''' </summary>
    Sub SampleCabinet(app As Inventor.Application, dir As String)
        Dim side = MakePart(app, IO.Path.Combine(dir, "Side.ipt"), "Maple", "MAP-075", 1.905, 59.055, 76.2)
        side.PropertySets("Inventor User Defined Properties").Add("Left/Right", "Label1")
        Dim top = MakePart(app, IO.Path.Combine(dir, "Top.ipt"), "Maple", "MAP-075", 87.63, 59.055, 1.905)
        Dim back = MakePart(app, IO.Path.Combine(dir, "Back.ipt"), "Birch", "", 87.63, 0.635, 76.2)
        Dim asm = CType(app.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject), AssemblyDocument)
        asm.UnitsOfMeasure.LengthUnits = UnitsTypeEnum.kInchLengthUnits
        asm.ComponentDefinition.Occurrences.Add(side)
        asm.ComponentDefinition.Occurrences.Add(side)
        asm.ComponentDefinition.Occurrences.Add(top)
        asm.ComponentDefinition.Occurrences.Add(back)
        asm.SaveAs(IO.Path.Combine(dir, "Cabinet.iam"), False)
        asm.Activate()
    End Sub

    Function MakePart(app As Inventor.Application, path As String, material As String, stock As String, x As Double, y As Double, z As Double) As PartDocument
        Dim part = CType(app.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", False), PartDocument)
        part.ComponentDefinition.Material = New Material(material)
        part.ComponentDefinition.AddBox("Solid1", 0, 0, 0, x, y, z)
        part.PropertySets("Design Tracking Properties")("Stock Number").Value = stock
        part.SaveAs(path, False)
        Return part
    End Function

End Module
