' Start example for the Solid Edge stand-in: opens a small cabinet assembly made by code, loads the
' add-in named on the command line through its entry class, and presses the button given.
' Usage: SolidEdgeHost.exe <button label or command id> [add-in dll]
Imports System.Reflection
Imports SolidEdgeCommunity.AddIn
Imports SolidEdgeFramework
Imports SolidEdgeAssembly
Imports SolidEdgePart

Module Program

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: SolidEdgeHost.exe <button label or command id> [add-in dll]")
            Return 2
        End If
        Dim addInPath = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SECIMAddIn.dll"))
        Dim app As New SolidEdgeFramework.Application
        app.Documents.Add(SampleCabinet(IO.Path.Combine(Environment.CurrentDirectory, "Cabinet.asm")))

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
