' Start example for the Inventor stand-in: makes a small cabinet assembly, activates the add-in server found by
' its ProgId in the add-in's dll, lists the ribbon buttons it placed and presses the one given.
' Usage: InventorHost.exe <button name> [add-in dll]
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Inventor

Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: InventorHost.exe <button name> [add-in dll]")
            Return 2
        End If
        Dim addInPath = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ValnoTia.dll"))
        Dim app As New Inventor.Application
        SampleCabinet(app, System.Environment.CurrentDirectory)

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
        Catch ex As Exception
            Console.WriteLine("the command failed: " & ex.Message)
            Return 1
        Finally
            server.Deactivate()
        End Try
        Return 0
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
